' Writes dimension and arrow drawings as text records to an open file number. Each segment becomes
' an "L" record with two endpoints rounded by Format(…, "0") and a trailing " 0 1". A label
' becomes a "K" record (position, size 70 twice, negated angle, 3), followed by the text on its
' own line. DrawSunpo_PZK builds a full dimension from a measured segment AB, DrawYa_PZK draws one
' arrow along AB, and Draw_SuiiMark_PZK draws a fixed triangle-and-bars mark at a point. Offset
' points come from CalTool helpers and label text from BRINERIACal; nothing is kept between calls.
Partial Module PZK
	''' <summary>
	''' Emits two extension lines, a dimension line between CP3 and CP6, up to four arrowhead
	''' strokes and one label for segment AB. The offset points are computed by CalTool.funCal_vrt,
	''' which returns them through its last two arguments. The result is always 0.
	''' </summary>
	Public Function DrawSunpo_PZK(ByVal AX As Double, ByVal AY As Double, ByVal BX As Double, ByVal BY As Double, ByVal Moji As String, ByVal Value As Double, ByVal USSw As Integer, ByVal Dan As Integer, ByVal FNumPZK As Integer, Optional ByVal IkeihoukouSw As Integer = 0, Optional ByVal HouSw As Integer = 0, Optional ByVal MojiSukimaSw As Integer = 0, Optional ByVal Yatype As Integer = 2, Optional ByVal AXD As Double = 0, Optional ByVal AYD As Double = 0, Optional ByVal BXD As Double = 0, Optional ByVal BYD As Double = 0, Optional ByVal DSw As Integer = 0) As Object
		'F HouSw:0 /Gyaku:1
		'Ikeihoukou Sw:0 /Gyaku:1
		
		Dim yFigure As Double
		Dim zFigure As Double
		
		Dim CP1 As PointF_
		Dim CP2 As PointF_
		Dim CP3 As PointF_
		Dim CP4 As PointF_
		Dim CP5 As PointF_
		Dim CP6 As PointF_
		
		Dim CP7 As PointF_
		Dim CP8 As PointF_
		Dim CP9 As PointF_
		Dim CP10 As PointF_
		Dim CP11 As PointF_
		Dim CP12 As PointF_
		Dim CP13 As PointF_
		Dim CP14 As PointF_
		Dim CP15 As PointF_
		Dim CP16 As PointF_
		Dim CP17 As PointF_
		Dim CP18 As PointF_
		
		Dim IKEI As PointF_
		Dim FigureMoji_P As PointF_
		
		Dim KP As PointF_
		
		Dim xS As Double
		
		Dim FigureMoji As String
		
		Dim KeisyuName As String
		Dim MamaSw As Integer
		
		' Any Yatype other than 3 is forced to 2, so later tests only ever see 2 or 3.
		If Yatype <> 3 Then Yatype = 2
		KeisyuName = ","
		MamaSw = 1
		Dim Base_PZK As Double = 11
		
		' A Value below about -9999999 acts as a "no number" marker, so the label is Moji alone;
		' otherwise the formatted Value is appended.
		If Value < -9999998.9999 Then
			FigureMoji = Moji
		Else
			FigureMoji = Moji & BRINERIACal.FormatFY(Value, 0, 0, 0, 0, 0, 0, MamaSw, KeisyuName)
		End If
		
		' Label width is estimated as LenB times the 70-unit character size; for example, LenB 8
		' gives zFigure 560.
		Dim LenF As Integer = BRINERIACal.LenB(FigureMoji)
		xS = 70
		yFigure = xS
		zFigure = LenF * xS
		
		
		
		Dim KasenPitch As Double
		Dim YaPitch As Double
		Dim UP As Double
		
		' With Base_PZK 11: KasenPitch 55, UP 5, YP1 22, YP2 33, XP 44, XL1 11. YaPitch is 275
		' plus 84 per Dan, so each Dan level moves the dimension line one label height plus a gap
		' further out.
		KasenPitch = 5 * Base_PZK
		YaPitch = 25 * Base_PZK + xS * 1.2 * Dan
		UP = 5
		
		Dim YP1 As Double
		Dim YP2 As Double
		Dim XP As Double
		Dim XL1 As Double
		
		YP1 = 2 * Base_PZK
		YP2 = 3 * Base_PZK
		XP = 4 * Base_PZK
		XL1 = 1 * Base_PZK
		Dim BSw As Integer
		Dim Mj_SSw As Integer
		
		
		' HouSw flips the sign of every offset below, putting the whole dimension on the other
		' side of AB.
		If HouSw = 0 Then
			BSw = 1
		Else
			BSw = -1
		End If
		If MojiSukimaSw = 0 Then
			Mj_SSw = 1
		Else
			Mj_SSw = -1
		End If
		' Points on the B end, for Dan 0: CP1 at offset 55 (extension start), CP2 at 330
		' (extension end), CP3 at 325 (arrow tip, 5 short of CP2), and CP9/CP10 at 314/336 (22
		' apart, the arrowhead base).
		CalTool.funCal_vrt(BX, BY, AX, AY, BSw * KasenPitch, CP1.X, CP1.Y)
		CalTool.funCal_vrt(BX, BY, AX, AY, BSw * (KasenPitch + YaPitch), CP2.X, CP2.Y)
		CalTool.funCal_vrt(BX, BY, AX, AY, BSw * (KasenPitch + YaPitch - UP), CP3.X, CP3.Y)
		CalTool.funCal_vrt(BX, BY, AX, AY, BSw * (KasenPitch + YaPitch - UP - (YP1 / 2)), CP9.X, CP9.Y)
		CalTool.funCal_vrt(BX, BY, AX, AY, BSw * (KasenPitch + YaPitch - UP + (YP1 / 2)), CP10.X, CP10.Y)
		
		' Yatype 2 and 3 place CP13/CP14 at opposite signed offsets of 33 from the CP9–CP10 line,
		' so the two types point their arrowheads in opposite directions.
		If Yatype = 2 Then
			CalTool.funCal_vrt(CP10.X, CP10.Y, CP9.X, CP9.Y, BSw * -YP2, CP13.X, CP13.Y)
			CalTool.funCal_vrt(CP9.X, CP9.Y, CP10.X, CP10.Y, BSw * YP2, CP14.X, CP14.Y)
		Else
			CalTool.funCal_vrt(CP10.X, CP10.Y, CP9.X, CP9.Y, BSw * YP2, CP13.X, CP13.Y)
			CalTool.funCal_vrt(CP9.X, CP9.Y, CP10.X, CP10.Y, BSw * -YP2, CP14.X, CP14.Y)
		End If
		
		' When DSw is set, CP7 is taken from the alternate BXD/BYD–AXD/AYD segment so the B-side
		' extension line can start from a different point.
		If DSw > 0 Then
			CalTool.funCal_vrt(BXD, BYD, AXD, AYD, BSw * KasenPitch, CP7.X, CP7.Y)
		End If
		
		' The A end mirrors the B end: the base line runs A to B and the signs are negated, so
		' CP4–CP6, CP11, CP12, CP15 and CP16 land on the same side as their B counterparts.
		CalTool.funCal_vrt(AX, AY, BX, BY, BSw * -KasenPitch, CP4.X, CP4.Y)
		CalTool.funCal_vrt(AX, AY, BX, BY, BSw * (-KasenPitch - YaPitch), CP5.X, CP5.Y)
		CalTool.funCal_vrt(AX, AY, BX, BY, BSw * (-KasenPitch - YaPitch + UP), CP6.X, CP6.Y)
		CalTool.funCal_vrt(AX, AY, BX, BY, BSw * (-KasenPitch - YaPitch + UP + (YP1 / 2)), CP11.X, CP11.Y)
		CalTool.funCal_vrt(AX, AY, BX, BY, BSw * (-KasenPitch - YaPitch + UP - (YP1 / 2)), CP12.X, CP12.Y)
		If Yatype = 2 Then
			CalTool.funCal_vrt(CP12.X, CP12.Y, CP11.X, CP11.Y, BSw * YP2, CP15.X, CP15.Y)
			CalTool.funCal_vrt(CP11.X, CP11.Y, CP12.X, CP12.Y, BSw * -YP2, CP16.X, CP16.Y)
		Else
			CalTool.funCal_vrt(CP12.X, CP12.Y, CP11.X, CP11.Y, BSw * -YP2, CP15.X, CP15.Y)
			CalTool.funCal_vrt(CP11.X, CP11.Y, CP12.X, CP12.Y, BSw * YP2, CP16.X, CP16.Y)
		End If
		
		CalTool.funCal_hrz(CP3.X, CP3.Y, CP6.X, CP6.Y, XP, CP17.X, CP17.Y)
		CalTool.funCal_hrz(CP6.X, CP6.Y, CP3.X, CP3.Y, XP, CP18.X, CP18.Y)
		If DSw > 0 Then
			CalTool.funCal_vrt(AXD, AYD, BXD, BYD, BSw * -KasenPitch, CP8.X, CP8.Y)
		End If
		
		' KP is the midpoint of the dimension line and anchors the label.
		KP.X = (CP3.X + CP6.X) / 2
		KP.Y = (CP3.Y + CP6.Y) / 2
		
		' USSw 0 shifts the label base 11 to one side of the line. Otherwise it goes 81 (11 plus
		' the text height) to the other side. MojiSukimaSw swaps both sides.
		If USSw = 0 Then
			CalTool.funCal_vrt(CP6.X, CP6.Y, KP.X, KP.Y, Mj_SSw * -XL1, IKEI.X, IKEI.Y)
		Else
			CalTool.funCal_vrt(CP6.X, CP6.Y, KP.X, KP.Y, Mj_SSw * (XL1 + yFigure), IKEI.X, IKEI.Y)
		End If
		
		Dim IkeiSw As Integer
		
		If IkeihoukouSw = 0 Then
			IkeiSw = 1
		Else
			IkeiSw = -1
		End If
		
		' The label start is moved along the line by a quarter of zFigure (140 for LenB 8). The
		' direction depends on IkeihoukouSw and is reversed for USSw not 0.
		If USSw = 0 Then
			CalTool.funCal_vrt(KP.X, KP.Y, IKEI.X, IKEI.Y, IkeiSw * zFigure / 4, FigureMoji_P.X, FigureMoji_P.Y)
		Else
			CalTool.funCal_vrt(KP.X, KP.Y, IKEI.X, IKEI.Y, IkeiSw * -zFigure / 4, FigureMoji_P.X, FigureMoji_P.Y)
		End If
		
		
		Dim MD As String
		
		MD = " "
		
		' For IkeihoukouSw 0 every coordinate pair is written Y first, then X, which transposes
		' the drawing; the other branch writes X first.
		If IkeihoukouSw = 0 Then
			' DSw 1 or 3 starts the B-side extension at CP7 instead of CP1; DSw 2 or 3 likewise
			' swaps CP4 for CP8.
			If DSw <> 1 And DSw <> 3 Then
				PrintLine(FNumPZK, "L " & Format(CP1.Y, "0") & MD & Format(CP1.X, "0") & MD & Format(CP2.Y, "0") & MD & Format(CP2.X, "0") & " 0 1")
			Else
				PrintLine(FNumPZK, "L " & Format(CP7.Y, "0") & MD & Format(CP7.X, "0") & MD & Format(CP2.Y, "0") & MD & Format(CP2.X, "0") & " 0 1")
			End If
			If DSw <> 2 And DSw <> 3 Then
				PrintLine(FNumPZK, "L " & Format(CP4.Y, "0") & MD & Format(CP4.X, "0") & MD & Format(CP5.Y, "0") & MD & Format(CP5.X, "0") & " 0 1")
			Else
				PrintLine(FNumPZK, "L " & Format(CP8.Y, "0") & MD & Format(CP8.X, "0") & MD & Format(CP5.Y, "0") & MD & Format(CP5.X, "0") & " 0 1")
			End If
			
			If Yatype = 2 Then
				PrintLine(FNumPZK, "L " & Format(CP3.Y, "0") & MD & Format(CP3.X, "0") & MD & Format(CP6.Y, "0") & MD & Format(CP6.X, "0") & " 0 1")
			Else
				PrintLine(FNumPZK, "L " & Format(CP17.Y, "0") & MD & Format(CP17.X, "0") & MD & Format(CP18.Y, "0") & MD & Format(CP18.X, "0") & " 0 1")
			End If
			
			' The length check uses coordinates rounded with CInt. Under Yatype 2, arrowheads
			' appear only if CP3–CP6 is longer than 66 (two arrowhead lengths): a 50-unit
			' dimension gets a bare line. Yatype 3 always draws them.
			If Math.Pow(((CInt(CP3.Y) - CInt(CP6.Y)) ^ 2 + (CInt(CP3.X) - CInt(CP6.X)) ^ 2), 0.5) > YP2 * 2 Or Yatype <> 2 Then
				PrintLine(FNumPZK, "L " & Format(CP3.Y, "0") & MD & Format(CP3.X, "0") & MD & Format(CP13.Y, "0") & MD & Format(CP13.X, "0") & " 0 1")
				PrintLine(FNumPZK, "L " & Format(CP3.Y, "0") & MD & Format(CP3.X, "0") & MD & Format(CP14.Y, "0") & MD & Format(CP14.X, "0") & " 0 1")
				PrintLine(FNumPZK, "L " & Format(CP6.Y, "0") & MD & Format(CP6.X, "0") & MD & Format(CP15.Y, "0") & MD & Format(CP15.X, "0") & " 0 1")
				PrintLine(FNumPZK, "L " & Format(CP6.Y, "0") & MD & Format(CP6.X, "0") & MD & Format(CP16.Y, "0") & MD & Format(CP16.X, "0") & " 0 1")
			End If
		Else
			' Same records as above with coordinates in X, Y order.
			If DSw <> 1 And DSw <> 3 Then
				PrintLine(FNumPZK, "L " & Format(CP1.X, "0") & MD & Format(CP1.Y, "0") & MD & Format(CP2.X, "0") & MD & Format(CP2.Y, "0") & " 0 1")
			Else
				PrintLine(FNumPZK, "L " & Format(CP7.X, "0") & MD & Format(CP7.Y, "0") & MD & Format(CP2.X, "0") & MD & Format(CP2.Y, "0") & " 0 1")
			End If
			If DSw <> 2 And DSw <> 3 Then
				PrintLine(FNumPZK, "L " & Format(CP4.X, "0") & MD & Format(CP4.Y, "0") & MD & Format(CP5.X, "0") & MD & Format(CP5.Y, "0") & " 0 1")
			Else
				PrintLine(FNumPZK, "L " & Format(CP8.X, "0") & MD & Format(CP8.Y, "0") & MD & Format(CP5.X, "0") & MD & Format(CP5.Y, "0") & " 0 1")
			End If
			
			If Yatype = 2 Then
				PrintLine(FNumPZK, "L " & Format(CP3.X, "0") & MD & Format(CP3.Y, "0") & MD & Format(CP6.X, "0") & MD & Format(CP6.Y, "0") & " 0 1")
			Else
				PrintLine(FNumPZK, "L " & Format(CP17.X, "0") & MD & Format(CP17.Y, "0") & MD & Format(CP18.X, "0") & MD & Format(CP18.Y, "0") & " 0 1")
			End If
			
			If Math.Pow(((CInt(CP3.Y) - CInt(CP6.Y)) ^ 2 + (CInt(CP3.X) - CInt(CP6.X)) ^ 2), 0.5) > YP2 * 2 Or Yatype <> 2 Then
				PrintLine(FNumPZK, "L " & Format(CP3.X, "0") & MD & Format(CP3.Y, "0") & MD & Format(CP13.X, "0") & MD & Format(CP13.Y, "0") & " 0 1")
				PrintLine(FNumPZK, "L " & Format(CP3.X, "0") & MD & Format(CP3.Y, "0") & MD & Format(CP14.X, "0") & MD & Format(CP14.Y, "0") & " 0 1")
				PrintLine(FNumPZK, "L " & Format(CP6.X, "0") & MD & Format(CP6.Y, "0") & MD & Format(CP15.X, "0") & MD & Format(CP15.Y, "0") & " 0 1")
				PrintLine(FNumPZK, "L " & Format(CP6.X, "0") & MD & Format(CP6.Y, "0") & MD & Format(CP16.X, "0") & MD & Format(CP16.Y, "0") & " 0 1")
			End If
		End If
		
		Dim KajiTheata As Double
		
		' The angle is taken with the same axis order as the records, so the text follows the line
		' as drawn.
		If IkeihoukouSw = 0 Then
			KajiTheata = BRINERIACal.Getθ(CP3.Y, CP3.X, CP6.Y, CP6.X)
		Else
			KajiTheata = BRINERIACal.Getθ(CP3.X, CP3.Y, CP6.X, CP6.Y)
		End If
		
		' Angles under 1 are kept. An angle strictly between 89 and 91 gets 180 added, e.g. 90
		' becomes 270, which turns near-vertical text the other way.
		If KajiTheata < 1 Then
		Else
			If KajiTheata > 89 And KajiTheata < 91 Then KajiTheata = KajiTheata + 180
		End If
		
		If IkeihoukouSw = 0 Then
			' The text record holds position, size 70 for both dimensions, the negated angle
			' padded to four digits (270 gives "-0270"), then 3; the label string follows on the
			' next line.
			Dim FJM2 As String = MD & Format(xS, "0") & MD & Format(xS, "0") & MD & Format(-KajiTheata, "0000") & " 3"
			PrintLine(FNumPZK, "K " & Format(FigureMoji_P.Y, "0") & MD & Format(FigureMoji_P.X, "0") & FJM2)
			PrintLine(FNumPZK, FigureMoji)
		Else
			Dim FJM2 As String = MD & Format(xS, "0") & MD & Format(xS, "0") & MD & Format(-KajiTheata, "0000") & " 3"
			PrintLine(FNumPZK, "K " & Format(FigureMoji_P.X, "0") & MD & Format(FigureMoji_P.Y, "0") & FJM2)
			PrintLine(FNumPZK, FigureMoji)
		End If
		Return 0
	End Function
	''' <summary>
	''' Draws a shaft and arrowheads for segment AB and always returns 0. Yatype 1 (the default)
	''' puts a head at B only, 2 at both ends, and 3 or more puts reversed heads at both ends.
	''' </summary>
	Public Function DrawYa_PZK(ByVal AX As Double, ByVal AY As Double, ByVal BX As Double, ByVal BY As Double, ByVal Moji As String, ByVal Value As Double, ByVal USSw As Integer, ByVal FNumPZK As Integer, Optional ByVal HouSw As Integer = 0, Optional ByVal MojiSukimaSw As Integer = 0, Optional ByVal Yatype As Integer = 1) As Object
		'F HouSw:0 /Gyaku:1
		Dim CP1 As PointF_
		Dim CP2 As PointF_
		Dim CP3 As PointF_
		Dim CP4 As PointF_
		Dim CP5 As PointF_
		Dim CP6 As PointF_
		
		Dim CP7 As PointF_
		Dim CP8 As PointF_
		Dim CP9 As PointF_
		Dim CP10 As PointF_
		
		Dim YP1X As Double
		Dim YP2X As Double
		Dim YP3X As Double
		
		Dim FigureMoji As String
		
		Dim KeisyuName As String
		Dim MamaSw As Integer
		
		KeisyuName = ","
		MamaSw = 1
		
		If Value < -9999998.9999 Then
			FigureMoji = Moji
		Else
			FigureMoji = Moji & BRINERIACal.FormatFY(Value, 0, 0, 0, 0, 0, 0, MamaSw, KeisyuName)
		End If
		
		Dim LenF As Integer = BRINERIACal.LenB(FigureMoji)
		Dim hp As Double
		hp = 70 : Dim yFigure As Double = LenF
		Dim Base_PZK As Double = 11
		YP1X = 2 * Base_PZK
		YP2X = 3 * Base_PZK
		YP3X = 4 * Base_PZK
		
		Dim BSw As Integer
		
		If HouSw = 0 Then
			BSw = 1
		Else
			BSw = -1
		End If
		
		' CP1/CP2 lie 11 either side of the line at A; they form the base for the A-end head.
		CalTool.funCal_vrt(BX, BY, AX, AY, BSw * -YP1X / 2, CP1.X, CP1.Y)
		CalTool.funCal_vrt(BX, BY, AX, AY, BSw * YP1X / 2, CP2.X, CP2.Y)
		' For Yatype 1, CP5 and CP6 collapse onto A, and no A-end head strokes are written below.
		If Yatype = 1 Then
			CP5.X = AX
			CP5.Y = AY
			CP6.X = AX
			CP6.Y = AY
		ElseIf Yatype = 2 Then
			CalTool.funCal_vrt(CP2.X, CP2.Y, CP1.X, CP1.Y, BSw * -YP2X, CP5.X, CP5.Y)
			CalTool.funCal_vrt(CP1.X, CP1.Y, CP2.X, CP2.Y, BSw * YP2X, CP6.X, CP6.Y)
		Else
			CalTool.funCal_vrt(CP2.X, CP2.Y, CP1.X, CP1.Y, BSw * YP2X, CP5.X, CP5.Y)
			CalTool.funCal_vrt(CP1.X, CP1.Y, CP2.X, CP2.Y, BSw * -YP2X, CP6.X, CP6.Y)
		End If
		
		' CP10 and CP9 extend the shaft 44 beyond A and B respectively, for the Yatype 3 shaft.
		CalTool.funCal_hrz(AX, AY, BX, BY, YP3X, CP10.X, CP10.Y)
		' CP3/CP4 mirror CP1/CP2 at B. CP7/CP8 sit 33 from their line and are the B-end head tips.
		CalTool.funCal_vrt(AX, AY, BX, BY, BSw * YP1X / 2, CP3.X, CP3.Y)
		CalTool.funCal_vrt(AX, AY, BX, BY, BSw * -YP1X / 2, CP4.X, CP4.Y)
		' Types 1 and 2 share one head direction at B; type 3 uses the opposite sign.
		If Yatype <= 2 Then
			CalTool.funCal_vrt(CP4.X, CP4.Y, CP3.X, CP3.Y, BSw * YP2X, CP7.X, CP7.Y)
			CalTool.funCal_vrt(CP3.X, CP3.Y, CP4.X, CP4.Y, BSw * -YP2X, CP8.X, CP8.Y)
		Else
			CalTool.funCal_vrt(CP4.X, CP4.Y, CP3.X, CP3.Y, BSw * -YP2X, CP7.X, CP7.Y)
			CalTool.funCal_vrt(CP3.X, CP3.Y, CP4.X, CP4.Y, BSw * YP2X, CP8.X, CP8.Y)
		End If
		
		CalTool.funCal_hrz(BX, BY, AX, AY, YP3X, CP9.X, CP9.Y)
		
		Dim MD As String
		MD = " "
		' Types 1 and 2 draw the shaft exactly from A to B; type 3 draws the extended CP10–CP9
		' shaft.
		If Yatype <= 2 Then
			PrintLine(FNumPZK, "L " & Format(AX, "0") & MD & Format(AY, "0") & MD & Format(BX, "0") & MD & Format(BY, "0") & " 0 1")
		Else
			PrintLine(FNumPZK, "L " & Format(CP10.X, "0") & MD & Format(CP10.Y, "0") & MD & Format(CP9.X, "0") & MD & Format(CP9.Y, "0") & " 0 1")
		End If
		
		' Types 1 and 3 always draw heads. Type 2 draws them only when the rounded AB length
		' exceeds 66, e.g. a 60-unit arrow gets no heads.
		If Math.Pow(((CInt(AX) - CInt(BX)) ^ 2 + (CInt(AY) - CInt(BY)) ^ 2), 0.5) > YP2X * 2 Or Yatype <> 2 Then
			If Yatype <> 1 Then
				PrintLine(FNumPZK, "L " & Format(AX, "0") & MD & Format(AY, "0") & MD & Format(CP5.X, "0") & MD & Format(CP5.Y, "0") & " 0 1")
				PrintLine(FNumPZK, "L " & Format(AX, "0") & MD & Format(AY, "0") & MD & Format(CP6.X, "0") & MD & Format(CP6.Y, "0") & " 0 1")
			End If
			PrintLine(FNumPZK, "L " & Format(BX, "0") & MD & Format(BY, "0") & MD & Format(CP7.X, "0") & MD & Format(CP7.Y, "0") & " 0 1")
			PrintLine(FNumPZK, "L " & Format(BX, "0") & MD & Format(BY, "0") & MD & Format(CP8.X, "0") & MD & Format(CP8.Y, "0") & " 0 1")
		End If
		Return 0
	End Function
	''' <summary>
	''' Draws a mark at KP: a triangle with its apex at KP and its base 20 lower in Y, then four
	''' bars at KP.Y plus 0, 5, 10 and 15. Bai scales all sizes.
	''' </summary>
	Public Sub Draw_SuiiMark_PZK(ByVal FNumPZK As Integer, ByVal KP As PointF, Optional ByVal Bai As Double = 1)
		
		Dim DSize As Integer
		Dim DSizeH As Integer
		Dim QH As Integer
		Dim DH As Integer
		
		Dim SP1, EP1 As PointF
		Dim MD As String
		
		' Sizes are stored as Integer, so a scaled value such as 20 × 1.25 = 25 is kept whole,
		' while 5 × 1.25 is rounded.
		DSize = 20 * Bai
		DSizeH = 20 * Bai
		QH = 40 * Bai
		DH = 5 * Bai
		MD = " "
		
		' The three triangle edges run from KP to the base's right end, across the base, and back
		' to KP.
		SP1 = KP : EP1.X = KP.X + DSize / 2 : EP1.Y = KP.Y - DSizeH
		PrintLine(FNumPZK, "L " & Format(SP1.X, "0") & MD & Format(SP1.Y, "0") & MD & Format(EP1.X, "0") & MD & Format(EP1.Y, "0") & " 0 1")
		
		SP1.X = KP.X + DSize / 2 : SP1.Y = KP.Y - DSizeH : EP1.X = KP.X - DSize / 2 : EP1.Y = KP.Y - DSizeH
		PrintLine(FNumPZK, "L " & Format(SP1.X, "0") & MD & Format(SP1.Y, "0") & MD & Format(EP1.X, "0") & MD & Format(EP1.Y, "0") & " 0 1")
		
		SP1.X = KP.X - DSize / 2 : SP1.Y = KP.Y - DSizeH : EP1 = KP
		PrintLine(FNumPZK, "L " & Format(SP1.X, "0") & MD & Format(SP1.Y, "0") & MD & Format(EP1.X, "0") & MD & Format(EP1.Y, "0") & " 0 1")
		
		Dim k As Integer
		' Bar half-widths shrink by 30% of 20 per step: 20, 14, 8 and 2 at Bai 1.
		For k = 0 To 3
			SP1.X = KP.X - QH / 2 * (1 - 0.3 * k) : SP1.Y = KP.Y + DH * k : EP1.X = KP.X + QH / 2 * (1 - 0.3 * k) : EP1.Y = KP.Y + DH * k
			PrintLine(FNumPZK, "L " & Format(SP1.X, "0") & MD & Format(SP1.Y, "0") & MD & Format(EP1.X, "0") & MD & Format(EP1.Y, "0") & " 0 1")
		Next
	End Sub
End Module
