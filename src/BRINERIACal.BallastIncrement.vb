' Works out how much ballast height is left in each compartment cell [i,J]. Sorts the first-stage
' (FB) and second-stage (SB) ballast thicknesses of a cell into numbered cases against the haunch
' thickness Atu.Hanti. Raises SB in CalPitch steps until the stability result in Result(3) reports
' 1. Each increment pass checks GetBalLimit before adding and leaves its Do loop as soon as a cell
' has less than 0.001 left; otherwise it runs frmMain.CalAntei(-1) and reads GMFlg or GCFlg again.
' ChkAAD chooses between the per-cell SB.BalAtu grid and the per-column SB.Bal2atu row, and the
' module also resets calculation arrays and validates dimensions.
Option Strict Off
Option Explicit On

Imports System.Math
Imports DRALEZA.Hensu

Partial Module BRINERIACal
	'取得した点より、残り容量が範囲内で取れるか？　点[i,j]　→　残り容量がで取れる場合、取得可能な残り容量を返す
	Function GetBalLimit(ByVal i As Integer, ByVal J As Integer, ByVal BFlg As Integer, Optional ByVal ADFlg As Integer = 0) As Double
		' VB And evaluates both sides, so ChkUme runs even when UmeFlg is not 1; a cell caught by
		' both tests reports no capacity.
		If FB.UmeFlg(i, J) = 1 And ChkUme(i, J) <> 0 Then Return 0 '更新後　梅で隠れる場合０（今まで０を返していた）

		' The pressing-member thickness reduces the available height only while OsaFlgMain is on.
		Dim Osa As Double = funMarume(SB.OsaAtu, 0.001, 0)
		If SB.OsaFlgMain = 0 Then Osa = 0

		'増し打ちは気室中央まで
		Dim ZMasiutiTAikou As Double = KTakasa
		' The cap defaults to the full height KTakasa: the last row uses YTakasa for Ktype 1 or 4,
		' and for KType 2 the last two rows are lowered by the sloped-wall geometry.
		If i = frmMain.GetRNumA - 1 And (frmMain.GetKtype = 1 Or frmMain.GetKtype = 4) Then
			ZMasiutiTAikou = YTakasa
		ElseIf KType = 2 Then
			If i = frmMain.GetRNumA - 1 Then
				ZMasiutiTAikou = Min(Keisya.KP2.X, KTakasa - Keisya.VK1)
			ElseIf frmMain.GetRNumA >= 2 AndAlso i = frmMain.GetRNumA - 2 Then
				ZMasiutiTAikou = KTakasa - Keisya.VK1
			End If
		End If

		' Example: KTakasa 10, Atu.Tei 0.8 and Osa 0.5 give Sousa 8.7.
		Dim Sousa As Double = funMarume(ZMasiutiTAikou - Atu.Tei - Osa, 0.001, 0)

		'バラストの寸法を要求する場合
		If BFlg = 0 Then
			GetBalLimit = Sousa
		Else
			' These locals hide the module members FB and SB, so the arrays are reached through
			' Hensu.
			Dim FB As Double = Hensu.FB.BalAtu(i, J)
			Dim SB As Double
			' ADFlg 1 reads the per-column second layer Bal2atu(J) instead of the grid value.
			If ADFlg <> 1 Then
				SB = Hensu.SB.BalAtu(i, J)
			Else
				SB = Hensu.SB.Bal2atu(J)
			End If

			' BFlg 2 ignores SB, leaving only the room above FB; with BFlg 1, Sousa 8.7, FB 1.2
			' and SB 0.3 give 7.2.
			If BFlg = 2 Then SB = 0

			Sousa -= (FB + SB)
			GetBalLimit = Sousa
		End If
	End Function

	''' <summary>
	''' Returns a case code from 0 to 5; values under 0.0001 count as absent, and the comparisons
	''' with Hanti allow a 0.0001 tolerance.
	''' </summary>
	Function ChkSB(ByVal i As Integer, ByVal J As Integer, Optional ByVal ADFlg As Integer = 0) As Integer
		If FB.UmeFlg(i, J) = 1 And ChkUme(i, J) <> 0 Then Return 0 '更新後　梅で隠れる場合０（今まで０を返していた）

		'2段目バラストが不要ならば、０
		If ADFlg <> 1 Then
			If SB.BalAtu(i, J) < 0.0001 Then Return 0
		Else
			If SB.Bal2atu(J) < 0.0001 Then Return 0
		End If

		'１段目バラストが不要
		If FB.BalAtu(i, J) < 0.0001 Then
			'2段目バラストが４０cmより薄い
			If ADFlg <> 1 Then
				If SB.BalAtu(i, J) > 0.0001 And SB.BalAtu(i, J) < Atu.Hanti - 0.0001 Then
					Return 1
					'2段目バラストが46cm以上
				ElseIf SB.BalAtu(i, J) > Atu.Hanti - 0.0001 Then
					Return 2
				End If
			Else
				If SB.Bal2atu(J) > 0.0001 And SB.Bal2atu(J) < Atu.Hanti - 0.0001 Then
					Return 1
					'2段目バラストが46cm以上
				ElseIf SB.Bal2atu(J) > Atu.Hanti - 0.0001 Then
					Return 2
				End If
			End If
			'１段目バラスト片側
		ElseIf FB.BalAtu(i, J) < Atu.Hanti - 0.0001 Then
			If ADFlg <> 1 Then
				If SB.BalAtu(i, J) > 0.0001 And (FB.BalAtu(i, J) + SB.BalAtu(i, J)) < Atu.Hanti - 0.0001 Then
					Return 3
				Else
					Return 4
				End If
			Else
				If SB.Bal2atu(J) > 0.0001 And (FB.BalAtu(i, J) + SB.Bal2atu(J)) < Atu.Hanti - 0.0001 Then
					Return 3
				ElseIf (FB.BalAtu(i, J) + SB.Bal2atu(J)) > Atu.Hanti - 0.0001 Then
					Return 4
				End If
			End If
			'１段目バラスト両側
		ElseIf FB.BalAtu(i, J) > Atu.Hanti - 0.0001 Then
			If ADFlg <> 1 Then
				If SB.BalAtu(i, J) > 0.0001 Then Return 5
			Else
				If SB.Bal2atu(J) > 0.0001 Then Return 5
			End If
		End If
		Return 0
	End Function

	'引数で取得した点が海水バラストを含む可能性
	Function ChkOsa(ByVal i As Integer, ByVal J As Integer, Optional ByVal ADFlg As Integer = 0) As Integer
		' Only ChkUme = 1 is tested here, not UmeFlg, so the hidden-cell rule differs from
		' GetBalLimit and ChkSB.
		If ChkUme(i, J) = 1 Then Return 0 '更新後　梅で隠れる場合０（今まで０を返していた）
		' No pressing member, or one thinner than 0.0001, means case 0.
		If SB.OsaFlgMain = 0 Then Return 0
		If SB.OsaAtu < 0.0001 Then Return 0

		' 下のプログラムが想定しているバラスト指定タイプが
		' １、海水バラストのみ
		' ２、ひとつのフタバラx海水
		' ３、ひとつのフタバラx海水x ふたつ目のフタバラ
		' ４、ひとつのフタバラx海水x ふたつ目のフタバラFB+SB
		' なので、「バラスト指定が０、押さえる部材が１」の組み合わせについては起きてはならないので、ここで終了させる
		If ADFlg <> 1 Then
			If (FB.BalAtu(i, J) < 0.0001 And SB.BalAtu(i, J) < 0.0001) Then Return 0
			'１段目バラスト 0 or <0
		Else
			If (FB.BalAtu(i, J) < 0.0001 And SB.Bal2atu(J) < 0.0001) Then Return 0
		End If

		'２－３８　で　１段目バラストが１ならば　条件８に適合できるため　っておもったが　どっちつなぎ
		If FB.BalAtu(i, J) < 0.0001 Then
			If ADFlg <> 1 Then
				If SB.BalAtu(i, J) < 0.0001 Then
					Return 0
				ElseIf SB.BalAtu(i, J) < Atu.Hanti - 0.0001 Then
					Return 2
				Else
					Return 5
				End If
			Else
				If SB.Bal2atu(J) < 0.0001 Then
					Return 0
				ElseIf SB.Bal2atu(J) < Atu.Hanti - 0.0001 Then
					Return 2
				Else
					Return 5
				End If
			End If

		ElseIf FB.BalAtu(i, J) < Atu.Hanti - 0.0001 Then
			If ADFlg <> 1 Then
				If SB.BalAtu(i, J) < 0.0001 Then
					Return 1
				ElseIf FB.BalAtu(i, J) + SB.BalAtu(i, J) < Atu.Hanti - 0.0001 Then
					Return 3
				Else
					Return 6
				End If
			Else
				If SB.Bal2atu(J) < 0.0001 Then
					Return 1
				ElseIf FB.BalAtu(i, J) + SB.Bal2atu(J) < Atu.Hanti - 0.0001 Then
					Return 3
				Else
					Return 6
				End If
			End If

		Else
			If ADFlg <> 1 Then
				If SB.BalAtu(i, J) < 0.0001 Then Return 4
			Else
				If SB.Bal2atu(J) < 0.0001 Then Return 4
			End If
			Return 6
		End If

	End Function

	Function ChkAAD()
		' Returns 1 for a single row with Ktype 1, 3 or 4; callers then work on row 0 plus the
		' Bal2atu row.
		Dim ADFlg As Integer = 0
		If frmMain.GetRNumA = 1 AndAlso (frmMain.GetKtype = 1 Or frmMain.GetKtype = 3 Or frmMain.GetKtype = 4) Then
			ADFlg = 1
		End If
		Return ADFlg
	End Function

	'計算に関するデータをリセット
	'リセット範囲は　寸法まで
	Function CalDataReset()
		' Calls ini on every calculation record over fixed index ranges, which must stay within
		' the declared array sizes; it always returns 0.
		Dim i As Integer
		Dim J As Integer

		'KHH,KSH 
		For i = 0 To 64
			For J = 0 To 2
				KHH(i, J).ini()
				KSH(i, J).ini()
			Next
		Next

		'KF(i), KFH(i)
		For i = 0 To 1
			KF(i).ini()
			KFH(i).ini()
		Next

		'KT
		KT.ini()

		'KK, KVH
		For i = 0 To 64
			For J = 0 To 2
				KK(i, J).ini()
				KVH(i, J).ini()
			Next
		Next

		'KSLIT, KSLIT_K
		For i = 0 To 48
			KSlit(i).ini()
			KSlit_K(i).ini()
		Next

		'KSumT
		KSumT.ini()

		'KSumAll(i)
		For i = 0 To 2
			KSumAll(i).ini()
		Next

		'KEtc
		KEtc.ini()

		'KSisui
		KSisui.ini()

		'KMat
		KMat.ini()

		'内蔵
		KTB.ini()

		'KMn
		KMn.ini()

		'KM3
		KM3.ini()

		'KMS
		KMS.ini()

		'KKo
		KKo.ini()

		'KSK
		KSk.ini()

		'KS3
		KS3.ini()

		'KK11
		KK11.ini()

		'KK1E
		KK1E.ini()

		'KKAK
		KKAK.ini()

		'KKA3
		KKA3.ini()

		'KVHBn(i),KVHB1(i),KVHA1(i),KVHAS(i)
		For i = 0 To 8
			KVHBn(i).ini()
			KVHB1(i).ini()
			KVHA1(i).ini()
			KVHAS(i).ini()
		Next

		'内蔵注入部小の堰上支間 Temp3　→　IX4 Temp1→IX3 Temp2→IXA IY4,IY3,IYA
		IX4.ini()
		IX3.ini()
		IXA.ini()
		IY4.ini()
		IY3.ini()
		IYA.ini()

		'底壁傾斜横長さ用
		KT.ini()
		YT.ini()

		'計算に使う配列
		For i = 0 To 63
			KVH_Kara(i).ini()
			KVH_Jyuten(i).ini()
			KHH_Kara(i).ini()
			KHH_Jyuten(i).ini()
			KSH_Kara(i).ini()
			KSH_Jyuten(i).ini()
			For J = 0 To 1
				For k As Integer = 0 To 3
					KK_B(i, J, k).ini()
					KVH_B(i, J, k).ini()
					KHH_B(i, J, k).ini()
					KSH_B(i, J, k).ini()
				Next
			Next
		Next

		'底版傾斜角θ
		For i = 0 To 1
			KF(i).ini()
			KFH(i).ini()
		Next

		'全体
		FBC.ini()
		FB1.ini()
		SBC.ini()

		'データ拡張
		SBSum.ini()
		'最終重量
		For i = 0 To 3
			Result(i).ini()
		Next

		Return 0
	End Function

	'2点の座標と幅の値から　その間の値　Gx　を返す
	Function CalGVTool2(ByVal V2 As Double, ByVal G2 As PointF_, ByVal V1 As Double, ByVal G1 As PointF_, ByRef Vx As Double, ByRef Gx As PointF_)
		' Takes a part V1 with centre G1 out of a whole V2 with centre G2 and returns the
		' remainder Vx and its centre, rounded to 0.01. Example: V2 10 at X 5 and V1 4 at X 2 give
		' Vx 6 and Gx.X (50-8)/6 = 7. Equal V2 and V1 make Vx 0 and divide by zero.
		Vx = V2 - V1
		Gx.X = funMarume((G2.X * V2 - G1.X * V1) / Vx, 0.01, 0)
		Gx.Y = funMarume((G2.Y * V2 - G1.Y * V1) / Vx, 0.01, 0)
		Gx.Z = funMarume((G2.Z * V2 - G1.Z * V1) / Vx, 0.01, 0)

		Return 0
	End Function

	Function B_AllIncrement(ByVal GMFlg_ As Integer)
		' Each pass adds CalPitch to every cell's SB until CalAntei sets GMFlg to 1. Leaving at a
		' full cell keeps increments already made in that pass, and CalAntei is not rerun for
		' them.
		Do Until GMFlg_ = 1
			If ChkAAD() = 0 Then
				'通常時
				For i As Integer = 0 To RNumA - 1
					For J As Integer = 0 To RNum1 - 1
						'隔室数だけループ
						If GetBalLimit(i, J, 1) < 0.001 Then Exit Do '範囲外の場合、終了
						' The limit with BFlg 1 already counts the current SB, so the check must
						' come before the add.
						SB.BalAtu(i, J) += CalPitch 	'増分
					Next
				Next

			Else
				'中央にFB,SBが形成された場合
				'上段SBの判定
				For J As Integer = 0 To RNum1 - 1
					'隔室数だけループ
					If GetBalLimit(0, J, 1) < 0.001 Then Exit Do '範囲外の場合、終了
					SB.BalAtu(0, J) += CalPitch 	'増分
					' The second check passes ADFlg 1, so it measures room above FB(0,J) plus
					' Bal2atu(J).
					If GetBalLimit(0, J, 1, 1) < 0.001 Then Exit Do '範囲外の場合、終了
					SB.Bal2atu(J) += CalPitch 		'増分
				Next
			End If

			frmMain.CalAntei(-1)
			GMFlg_ = Result(3).GMFlg
		Loop
		Return 0
	End Function

	Function B_YIncrement(ByVal GCFlg_ As Integer)
		' GCFlg -3 restricts growth to row 0 and -4 to the last row; any other value other than 1
		' grows all rows.
		Do Until GCFlg_ = 1
			If ChkAAD() = 0 Then
				'通常時
				For i As Integer = 0 To RNumA - 1
					' Single-line nested Ifs jump to the label at the end of the row body,
					' skipping that row.
					If GCFlg_ = -3 Then If i <> 0 Then GoTo Skip1
					If GCFlg_ = -4 Then If i <> RNumA - 1 Then GoTo Skip1
					For J As Integer = 0 To RNum1 - 1
						'隔室数だけループ
						If GetBalLimit(i, J, 1) < 0.001 Then Exit Do '範囲外の場合、終了
						SB.BalAtu(i, J) += CalPitch 	'増分
					Next
Skip1:
				Next

			Else
				'中央にFB,SBが形成された場合
				'上段SBの判定
				For J As Integer = 0 To RNum1 - 1
					'隔室数だけループ
					If GCFlg_ = -4 Then
						If GetBalLimit(0, J, 1) < 0.001 Then Exit Do '範囲外の場合、終了
						SB.BalAtu(0, J) += CalPitch 	'増分
					ElseIf GCFlg_ = -3 Then
						If GetBalLimit(0, J, 1, 1) < 0.001 Then Exit Do '範囲外の場合、終了
						SB.Bal2atu(J) += CalPitch 	'増分
					Else
						If GetBalLimit(0, J, 1) < 0.001 Then Exit Do '範囲外の場合、終了
						SB.BalAtu(0, J) += CalPitch 	'増分
						If GetBalLimit(0, J, 1, 1) < 0.001 Then Exit Do '範囲外の場合、終了
						SB.Bal2atu(J) += CalPitch 	'増分
					End If
				Next
			End If

			frmMain.CalAntei(-1)
			GCFlg_ = Result(3).GCFlg
		Loop
		Return 0
	End Function

	Function B_XIncrement(ByVal GCFlg_ As Integer)
		' Same scheme across columns: GCFlg -1 grows only column 0 and -2 only the last column.
		Do Until GCFlg_ = 1
			If ChkAAD() = 0 Then
				'通常時
				For J As Integer = 0 To RNum1 - 1
					If GCFlg_ = -1 Then If J <> 0 Then GoTo Skip1
					If GCFlg_ = -2 Then If J <> RNum1 - 1 Then GoTo Skip1
					For i As Integer = 0 To RNumA - 1
						'隔室数だけループ
						If GetBalLimit(i, J, 1) < 0.001 Then Exit Do '範囲外の場合、終了
						SB.BalAtu(i, J) += CalPitch 	'増分
					Next
Skip1:
				Next

			Else
				'中央にFB,SBが形成された場合
				'上段SBの判定
				If GCFlg_ = -1 Then
					If GetBalLimit(0, 0, 1) < 0.001 Then Exit Do '範囲外の場合、終了
					SB.BalAtu(0, 0) += CalPitch 	'増分
					If GetBalLimit(0, 0, 1, 1) < 0.001 Then Exit Do '範囲外の場合、終了
					SB.Bal2atu(0) += CalPitch 	'増分
				ElseIf GCFlg_ = -2 Then
					If GetBalLimit(0, RNum1 - 1, 1) < 0.001 Then Exit Do '範囲外の場合、終了
					SB.BalAtu(0, RNum1 - 1) += CalPitch 	'増分
					If GetBalLimit(0, RNum1 - 1, 1, 1) < 0.001 Then Exit Do '範囲外の場合、終了
					SB.Bal2atu(RNum1 - 1) += CalPitch 	'増分
				Else
					For J As Integer = 0 To RNum1 - 1
						If GetBalLimit(0, J, 1) < 0.001 Then Exit Do '範囲外の場合、終了
						SB.BalAtu(0, J) += CalPitch 	'増分
						If GetBalLimit(0, J, 1, 1) < 0.001 Then Exit Do '範囲外の場合、終了
						SB.Bal2atu(J) += CalPitch 	'増分
					Next
				End If
			End If

			frmMain.CalAntei(-1)
			GCFlg_ = Result(3).GCFlg
		Loop
		Return 0
	End Function

	Function SunpoCheck(Optional ByVal MSw As Integer = 1) As Integer
		' Checks run in order and stop at the first failure, returning -1 and showing one message
		' when MSw is 1; 0 means all passed.
		Dim Mtype As Integer = MsgBoxStyle.Critical + MsgBoxStyle.OkOnly
		Dim Mtitle As String = "データエラー"

		If KTakasa < 0.001 Then
			If MSw = 1 Then MsgBox("ケーソン高さが入力されていません" & vbCrLf & "【寸法】－【寸法(1)】", Mtype, Mtitle)
			Return -1
		ElseIf RSzA(0) < 0.001 Then
			If MSw = 1 Then MsgBox("Ａ室寸法が入力されていません" & vbCrLf & "【寸法】－【寸法(2)】", Mtype, Mtitle)
			Return -1
		ElseIf RSz1(0) < 0.001 Then
			If MSw = 1 Then MsgBox("１室寸法が入力されていません" & vbCrLf & "【寸法】－【寸法(2)】", Mtype, Mtitle)
			Return -1
		ElseIf Atu.Hanti < 0.001 Then
			If MSw = 1 Then MsgBox("ハンチ厚が入力されていません" & vbCrLf & "【寸法】－【寸法(1)】", Mtype, Mtitle)
			Return -1
		ElseIf KType = 1 AndAlso Math.Abs(frmMain.GetH(1) - frmMain.GetH(2)) > 0.001 Then
			If MSw = 1 Then MsgBox("法線平行方向－通常と法線平行方向－遊水部の底版全体幅が異なります" & vbCrLf & "【寸法】－【寸法(2)】", Mtype, Mtitle)
			Return -1
		ElseIf (KType = 1 Or KType = 4) AndAlso YTakasa < 0.001 Then
			If MSw = 1 Then MsgBox("遊水部高さが入力されていません" & vbCrLf & "【寸法】－【寸法(1)】", Mtype, Mtitle)
			Return -1
		ElseIf KType >= 3 AndAlso (Ikei.θ <= 1 Or Ikei.θ >= 179) Then
			If MSw = 1 Then MsgBox("異形部寸法－切り取り角θ(度)が範囲(1<θ<179)外です" & vbCrLf & "【寸法】－【異形部】", Mtype, Mtitle)
			Return -1
		ElseIf KType = 2 AndAlso (Keisya.θ < 1 Or Keisya.θ > 89) Then
			If MSw = 1 Then MsgBox("前壁傾斜－傾斜角(度)が範囲(1～89)外です" & vbCrLf & "【寸法】－【前壁傾斜】", Mtype, Mtitle)
			Return -1

		ElseIf KaisuiBSw = 1 Then
			' Seawater ballast is rejected for types 3 and 4 with a single row or column, and it
			' cannot be combined with a pressing member.
			If (KType = 3 Or KType = 4) AndAlso (RNum1 = 1 Or RNumA = 1) Then
				If MSw = 1 Then MsgBox("海水バラストは、1xN、Nx1の異形函では無効です" & vbCrLf & "【設計条件】－【バラスト】", Mtype, Mtitle)
				Return -1

			ElseIf SB.OsaFlgMain = 1 Then
				If MSw = 1 Then MsgBox("海水バラストと、バラスト押さえる部材は両立できません" & vbCrLf & "どちらかのチェックを外してください" & vbCrLf & "【設計条件】－【バラスト】", Mtype, Mtitle)
				Return -1
			End If

		End If
		Return 0
	End Function

	Function Swap(ByRef A As Object, ByRef B As Object)
		' The untyped C is allowed under Option Strict Off; the values are exchanged through ByRef
		' Object and the function returns 0.
		Dim C
		C = A
		A = B
		B = C
		Return 0
	End Function

End Module
