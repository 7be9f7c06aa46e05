' Fits the drawing area to one of several picture boxes, reformats numeric text boxes when they
' lose focus, and copies the calculation results into labels. The results go to this form and to
' frmResult. The drawing setup first writes the shared bounds zx_min, zx_max, zy_min and zy_max,
' then calls Set_Zumen_MIN_MAX and Mk_Pir_Scl, and only after those calls does it copy z_scl into
' z_scl_all. The result display reads the shared Result array and the limits GCLimit, KangenLimit
' and SuetukeLimit. Each judgement flag becomes the text OK in blue, OUT in red, or --- in black.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
imports AECLicense2
imports System.Drawing.Drawing2D

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------
    Public Sub AllDisp_zxyset(ByVal Index As Integer)
        '-----------------------------------------------------------
        ' ③複合作図
        If Index = 0 Then
            ' ClientRectangle always starts at (0,0), so the min values become 0 and the max
            ' values become the box's width and height. Index 0 picks PictureBox17, 1 picks
            ' PictureBox2, 2 picks PictureBox3, 3 picks PictureBox1, 20 picks PictureBox4, and 10
            ' and 11 pick the two ballast boxes. Any other Index leaves the four bounds as they
            ' were, and the inset below is then applied to those earlier values.
            zx_min = PictureBox17.ClientRectangle.Left
            zx_max = PictureBox17.ClientRectangle.Width
            zy_min = PictureBox17.ClientRectangle.Top
            zy_max = PictureBox17.ClientRectangle.Height
        ElseIf Index = 1 Then
            zx_min = PictureBox2.ClientRectangle.Left
            zx_max = PictureBox2.ClientRectangle.Width
            zy_min = PictureBox2.ClientRectangle.Top
            zy_max = PictureBox2.ClientRectangle.Height

        ElseIf Index = 2 Then
            zx_min = PictureBox3.ClientRectangle.Left
            zx_max = PictureBox3.ClientRectangle.Width
            zy_min = PictureBox3.ClientRectangle.Top
            zy_max = PictureBox3.ClientRectangle.Height
        ElseIf Index = 3 Then
            zx_min = PictureBox1.ClientRectangle.Left
            zx_max = PictureBox1.ClientRectangle.Width
            zy_min = PictureBox1.ClientRectangle.Top
            zy_max = PictureBox1.ClientRectangle.Height
        ElseIf Index = 20 Then
            zx_min = PictureBox4.ClientRectangle.Left
            zx_max = PictureBox4.ClientRectangle.Width
            zy_min = PictureBox4.ClientRectangle.Top
            zy_max = PictureBox4.ClientRectangle.Height
        ElseIf Index = 10 Then
            zx_min = PictureBox初期バラスト.ClientRectangle.Left
            zx_max = PictureBox初期バラスト.ClientRectangle.Width
            zy_min = PictureBox初期バラスト.ClientRectangle.Top
            zy_max = PictureBox初期バラスト.ClientRectangle.Height
        ElseIf Index = 11 Then
            zx_min = PictureBox調整バラスト.ClientRectangle.Left
            zx_max = PictureBox調整バラスト.ClientRectangle.Width
            zy_min = PictureBox調整バラスト.ClientRectangle.Top
            zy_max = PictureBox調整バラスト.ClientRectangle.Height
        End If
        Dim E74 As Integer
        ' Int truncates 74.2 to 74, so each side is inset by 74 pixels. For example, a box 600
        ' wide gives zx_min = 74 and zx_max = 526.
        E74 = Int(74.2)
        zx_min += E74
        zx_max -= E74
        zy_min += E74
        zy_max -= E74

        ' The bounds must be set before these two calls, which receive the same Index. z_scl as it
        ' stands after them is saved in z_scl_all.
        Set_Zumen_MIN_MAX(Index)
        Mk_Pir_Scl()
        z_scl_all = z_scl
    End Sub
    '----------------------------------------------------------
    Public Function GetIkeihoukou() As Integer
        '----------------------------------------------------------
        Dim R As Integer = 0
        ' VB's And does not short-circuit, so GetKtype and GetIkeiIti are both called every time.
        ' The result is 1 only when the type is 3 or more and the position is 1; otherwise it is
        ' 0.
        If (GetKtype() >= 3) And (GetIkeiIti() = 1) Then
            R = 1
        End If
        GetIkeihoukou = R
    End Function

    '***************************************************
    '*                        Leave                    *
    '***************************************************
    Private Sub TxtRSzA1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtGCLimit.Leave, TxtKangenLimit.Leave, TxtSuetukeLimit.Leave, TxtSuetukeSuisin.Leave, TxtCalPitch.Leave, TxtTanTKon.Leave, TxtTanMat.Leave, TxtTanSWater.Leave, TxtRSz1Y1.Leave, TxtRSz1Y2.Leave, TxtRSz1Y3.Leave, TxtRSz1Y4.Leave, TxtRSz1Y5.Leave, TxtRSz1Y6.Leave, TxtRSz1Y7.Leave, TxtRSz1Y8.Leave, TxtRSzA1.Leave, TxtRSzA2.Leave, TxtRSzA3.Leave, TxtRSzA4.Leave, TxtRSzA5.Leave, TxtRSzA6.Leave, TxtRSzA7.Leave, TxtRSzA8.Leave, TxtSlitB.Leave, TxtSlitN.Leave, TxtSlitKyori.Leave, txtSisuibanGZ.Leave, txtSisuibanGX.Leave, TxtSokuHyou.Leave, TxtSokuIkei.Leave, txtSisuibanGY.Leave, txtSisuibanW.Leave, TxtSlitH.Leave, TxtSlitKatan.Leave, TxtSlitKankaku.Leave, TxtRSz16.Leave, TxtRSz17.Leave, TxtRSz18.Leave, TxtRSz11.Leave, TxtRSz12.Leave, TxtRSz13.Leave, TxtRSz14.Leave, TxtRSz15.Leave, TxtYH.Leave, TxtKouY.Leave, TxtKakuY.Leave, TxtSBOsaeTan.Leave, TxtSBOsaeAtu.Leave, TxtSBBalTan.Leave, TxtFBBalTan.Leave, TxtFBUmeTan.Leave, TxtTei.Leave, TxtHanti.Leave, TxtKakuCok.Leave, TxtKou.Leave, TxtKakuHei.Leave, TxtMat.Leave, TxtKH.Leave, TxtMae.Leave, TxtL1.Leave, TxtL2.Leave, Txtθ.Leave, Txt9.Leave, Txt8.Leave, Txt7.Leave, Txt6.Leave, Txt5.Leave, Txt4.Leave, Txt3.Leave, Txt10.Leave, TxtKeisyaSoku.Leave, TxtKeisyaDo.Leave, TxtKeisyaEnchoku.Leave, TxtKeisyaSizumi.Leave
        '*************************************************************
        Dim TxtObj As System.Windows.Forms.TextBox
        ' Every control in the Handles list must be a TextBox. The implicit cast from Object works
        ' only because Option Strict is Off, and a sender of another type would throw here.
        TxtObj = eventSender
        ' Controls are matched by Name rather than by reference, so each Case lists the Name of
        ' the controls that share one format.
        Select Case TxtObj.Name
            Case TxtGCLimit.Name
                ' Val reads only the leading numeric part of the text and gives 0 when there is
                ' none. For example, "1.5abc" becomes "1.5000" and "abc" becomes "0.0000".
                TxtObj.Text = Format(VB.Val(TxtObj.Text), "0.0000")
            Case TxtTanTKon.Name, TxtTanMat.Name, TxtTanSWater.Name, TxtFBBalTan.Name, TxtSBBalTan.Name, TxtFBUmeTan.Name, TxtSBOsaeTan.Name
                TxtObj.Text = Format(VB.Val(TxtObj.Text), "0.00")
            Case TxtSlitN.Name
                ' The slit count is shown with no decimals, so 2.6 displays as "3".
                TxtObj.Text = Format(VB.Val(TxtObj.Text), "0")
            Case Txtθ.Name, TxtL1.Name, TxtL2.Name
                ' When MaruSw is negative, θ, L1 and L2 keep the user's raw text. The method also
                ' returns before DispAllHaba and before the status bar is cleared.
                If MaruSw < 0 Then Exit Sub
                TxtObj.Text = Format(VB.Val(TxtObj.Text), "0.000")
            Case Else
                TxtObj.Text = Format(VB.Val(TxtObj.Text), "0.000")
        End Select

        ' Runs after every reformat except the early exit above. The status bar message is cleared
        ' only after DispAllHaba returns.
        DispAllHaba()
        ToolStripStatusLabel1.Text = ""
    End Sub
    '***************************************************
    '*          計算結果をフォームに表示                *
    '***************************************************
    Sub frmMainResultDisp()
        ' Holds the G–C distance for Result(3); it is computed once and shown in both label sets.
        Dim QQ As Double

        ' This form shows only Result(3). It has two label sets, suffix 1 and suffix 2, which
        ' receive identical values. A change to one set must be copied to the other.
        LblGM1.Text = Format(Result(3).GM, "0.000")
        Lbl005d1siki.Text = "0.05x" & Format(Result(3).D, "0.000")
        Lbl005d1.Text = "=" & Format(Result(3).D005, "0.000")
        ' GM, Kangen and Suetuke share one rule: flag 1 gives OK in blue, -1 gives OUT in red, and
        ' any other value gives ---.
        If Result(3).GMFlg = 1 Then
            LblGMR1.Text = "OK"
            LblGMR1.ForeColor = Color.Blue
        ElseIf Result(3).GMFlg = -1 Then
            LblGMR1.Text = "OUT"
            LblGMR1.ForeColor = Color.Red
        Else
            LblGMR1.Text = "---"
            LblGMR1.ForeColor = Color.Black
        End If

        ' The GC limit is shown with four decimals; the Kangen and Suetuke limits use three.
        LblGCTitle1.Text = "許容値(" & Format(GCLimit, "0.0000") & "m)"
        LblGx1.Text = Format(Result(3).G.X, "0.000")
        LblGy1.Text = Format(Result(3).G.Y, "0.000")
        LblCx1.Text = Format(Result(3).C.X, "0.000")
        LblCy1.Text = Format(Result(3).C.Y, "0.000")
        ' This is the straight-line distance between G and C. For example, G = (1.0, 2.0) and C =
        ' (1.3, 2.4) give dx = 0.3, dy = 0.4 and a distance of 0.5. The distance is passed to
        ' funMarume with 0.0001 and 0, then shown with four decimals as "0.5000".
        QQ = funMarume(((Result(3).G.X - Result(3).C.X) ^ 2 + (Result(3).G.Y - Result(3).C.Y) ^ 2) ^ 0.5, 0.0001, 0)
        LblΔGC1.Text = Format(QQ, "0.0000")

        ' The GC flag follows a different rule from the other flags: 1 gives OK, 0 gives ---, and
        ' every other value, such as -1 or 2, gives OUT.
        If Result(3).GCFlg = 1 Then
            LblGCR1.Text = "OK"
            LblGCR1.ForeColor = Color.Blue
        ElseIf Result(3).GCFlg = 0 Then
            LblGCR1.Text = "---"
            LblGCR1.ForeColor = Color.Black
        Else
            LblGCR1.Text = "OUT"
            LblGCR1.ForeColor = Color.Red
        End If


        LblKangenTitle1.Text = "許容値(" & Format(KangenLimit, "0.000") & "m)"
        LblKangen1.Text = Format(Result(3).Kangen, "0.000")
        If Result(3).KangenFlg = 1 Then
            LblKangenR1.Text = "OK"
            LblKangenR1.ForeColor = Color.Blue
        ElseIf Result(3).KangenFlg = -1 Then
            LblKangenR1.Text = "OUT"
            LblKangenR1.ForeColor = Color.Red
        Else
            LblKangenR1.Text = "---"
            LblKangenR1.ForeColor = Color.Black
        End If
        LblSuetukeTitle1.Text = "許容値(" & Format(SuetukeLimit, "0.000") & "m)"
        LblSuetuke1.Text = Format(Result(3).Suetuke, "0.000")
        If Result(3).SuetukeFlg = 1 Then
            LblSuetukeR1.Text = "OK"
            LblSuetukeR1.ForeColor = Color.Blue
        ElseIf Result(3).SuetukeFlg = -1 Then
            LblSuetukeR1.Text = "OUT"
            LblSuetukeR1.ForeColor = Color.Red
        Else
            LblSuetukeR1.Text = "---"
            LblSuetukeR1.ForeColor = Color.Black
        End If
        ' The second label set starts here and repeats the first from the same Result(3) fields.
        LblGM2.Text = Format(Result(3).GM, "0.000")
        Lbl005d2siki.Text = "0.05x" & Format(Result(3).D, "0.000")
        Lbl005d2.Text = "=" & Format(Result(3).D005, "0.000")
        If Result(3).GMFlg = 1 Then
            LblGMR2.Text = "OK"
            LblGMR2.ForeColor = Color.Blue
        ElseIf Result(3).GMFlg = -1 Then
            LblGMR2.Text = "OUT"
            LblGMR2.ForeColor = Color.Red
        Else
            LblGMR2.Text = "---"
            LblGMR2.ForeColor = Color.Black
        End If
        LblGCTitle2.Text = "許容値(" & Format(GCLimit, "0.0000") & "m)"
        LblGx2.Text = Format(Result(3).G.X, "0.000")
        LblGy2.Text = Format(Result(3).G.Y, "0.000")
        LblCx2.Text = Format(Result(3).C.X, "0.000")
        LblCy2.Text = Format(Result(3).C.Y, "0.000")
        ' Reuses the distance computed for the first set instead of recomputing it.
        LblΔGC2.Text = Format(QQ, "0.0000")
        If Result(3).GCFlg = 1 Then
            LblGCR2.Text = "OK"
            LblGCR2.ForeColor = Color.Blue
        ElseIf Result(3).GCFlg = 0 Then
            LblGCR2.Text = "---"
            LblGCR2.ForeColor = Color.Black
        Else
            LblGCR2.Text = "OUT"
            LblGCR2.ForeColor = Color.Red
        End If
        LblKangenTitle2.Text = "許容値(" & Format(KangenLimit, "0.000") & "m)"
        LblKangen2.Text = Format(Result(3).Kangen, "0.000")

        If Result(3).KangenFlg = 1 Then
            LblKangenR2.Text = "OK"
            LblKangenR2.ForeColor = Color.Blue
        ElseIf Result(3).KangenFlg = -1 Then
            LblKangenR2.Text = "OUT"
            LblKangenR2.ForeColor = Color.Red
        Else
            LblKangenR2.Text = "---"
            LblKangenR2.ForeColor = Color.Black
        End If
        LblSuetukeTitle2.Text = "許容値(" & Format(SuetukeLimit, "0.000") & "m)"
        LblSuetuke2.Text = Format(Result(3).Suetuke, "0.000")


        If Result(3).SuetukeFlg = 1 Then
            LblSuetukeR2.Text = "OK"
            LblSuetukeR2.ForeColor = Color.Blue
        ElseIf Result(3).SuetukeFlg = -1 Then
            LblSuetukeR2.Text = "OUT"
            LblSuetukeR2.ForeColor = Color.Red
        Else
            LblSuetukeR2.Text = "---"
            LblSuetukeR2.ForeColor = Color.Black
        End If
    End Sub
    ''' <summary>
    ''' Fills the three columns of frmResult. Column 0 comes from Result(0), column 1 from Result(2)
    ''' and column 2 from Result(3); Result(1) is not shown on this form.
    ''' </summary>
    Sub frmResultDisp()
        ' QQ(3) has four elements, indices 0 to 3, one per Result entry the loop below visits.
        Dim QQ(3) As Double
        ' Only GM, D005 and D go through DispNotNaN, which turns NaN into 0. The coordinates,
        ' Kangen and Suetuke are formatted as they are.
        frmResult.LblGM0.Text = Format(DispNotNaN(Result(0).GM), "0.000")
        frmResult.LblGM1.Text = Format(DispNotNaN(Result(2).GM), "0.000")
        frmResult.LblGM2.Text = Format(DispNotNaN(Result(3).GM), "0.000")

        frmResult.Lbl005d0.Text = Format(DispNotNaN(Result(0).D005), "0.000")
        frmResult.Lbl005d1.Text = Format(DispNotNaN(Result(2).D005), "0.000")
        frmResult.Lbl005d2.Text = Format(DispNotNaN(Result(3).D005), "0.000")

        frmResult.LblD0.Text = Format(DispNotNaN(Result(0).D), "0.000")
        frmResult.LblD1.Text = Format(DispNotNaN(Result(2).D), "0.000")
        frmResult.LblD2.Text = Format(DispNotNaN(Result(3).D), "0.000")

        ' Each column's GM flag is mapped separately with the same 1 / -1 / other rule as on the
        ' main form.
        If Result(0).GMFlg = 1 Then
            frmResult.LblGMR0.Text = "OK"
            frmResult.LblGMR0.ForeColor = Color.Blue
        ElseIf Result(0).GMFlg = -1 Then
            frmResult.LblGMR0.Text = "OUT"
            frmResult.LblGMR0.ForeColor = Color.Red
        Else
            frmResult.LblGMR0.Text = "---"
            frmResult.LblGMR0.ForeColor = Color.Black
        End If
        If Result(2).GMFlg = 1 Then
            frmResult.LblGMR1.Text = "OK"
            frmResult.LblGMR1.ForeColor = Color.Blue
        ElseIf Result(2).GMFlg = -1 Then
            frmResult.LblGMR1.Text = "OUT"
            frmResult.LblGMR1.ForeColor = Color.Red
        Else
            frmResult.LblGMR1.Text = "---"
            frmResult.LblGMR1.ForeColor = Color.Black
        End If
        If Result(3).GMFlg = 1 Then
            frmResult.LblGMR2.Text = "OK"
            frmResult.LblGMR2.ForeColor = Color.Blue
        ElseIf Result(3).GMFlg = -1 Then
            frmResult.LblGMR2.Text = "OUT"
            frmResult.LblGMR2.ForeColor = Color.Red
        Else
            frmResult.LblGMR2.Text = "---"
            frmResult.LblGMR2.ForeColor = Color.Black
        End If
        ' Only one limit title is shown on frmResult, shared by all three columns.
        frmResult.LblGCTitle.Text = "許容値(" & Format(GCLimit, "0.0000") & "m)"
        frmResult.LblGx0.Text = Format(Result(0).G.X, "0.000")
        frmResult.LblGx1.Text = Format(Result(2).G.X, "0.000")
        frmResult.LblGx2.Text = Format(Result(3).G.X, "0.000")
        frmResult.LblGy0.Text = Format(Result(0).G.Y, "0.000")
        frmResult.LblGy1.Text = Format(Result(2).G.Y, "0.000")
        frmResult.LblGy2.Text = Format(Result(3).G.Y, "0.000")
        frmResult.LblCx0.Text = Format(Result(0).C.X, "0.000")
        frmResult.LblCx1.Text = Format(Result(2).C.X, "0.000")
        frmResult.LblCx2.Text = Format(Result(3).C.X, "0.000")
        frmResult.LblCy0.Text = Format(Result(0).C.Y, "0.000")
        frmResult.LblCy1.Text = Format(Result(2).C.Y, "0.000")
        frmResult.LblCy2.Text = Format(Result(3).C.Y, "0.000")
        Dim zzz As Integer
        ' The distance is computed for all four entries, including Result(1), but only QQ(0),
        ' QQ(2) and QQ(3) are put on labels.
        For zzz = 0 To 3
            QQ(zzz) = funMarume(((Result(zzz).G.X - Result(zzz).C.X) ^ 2 + (Result(zzz).G.Y - Result(zzz).C.Y) ^ 2) ^ 0.5, 0.0001, 0)
        Next zzz
        frmResult.LblΔXY0.Text = Format(QQ(0), "0.0000")
        frmResult.LblΔXY1.Text = Format(QQ(2), "0.0000")
        frmResult.LblΔXY2.Text = Format(QQ(3), "0.0000")

        ' Same GC rule as on the main form: 0 gives ---, and any value other than 1 or 0 gives
        ' OUT.
        If Result(0).GCFlg = 1 Then
            frmResult.LblGCR0.Text = "OK"
            frmResult.LblGCR0.ForeColor = Color.Blue
        ElseIf Result(0).GCFlg = 0 Then
            frmResult.LblGCR0.Text = "---"
            frmResult.LblGCR0.ForeColor = Color.Black
        Else
            frmResult.LblGCR0.Text = "OUT"
            frmResult.LblGCR0.ForeColor = Color.Red
        End If
        If Result(2).GCFlg = 1 Then
            frmResult.LblGCR1.Text = "OK"
            frmResult.LblGCR1.ForeColor = Color.Blue
        ElseIf Result(2).GCFlg = 0 Then
            frmResult.LblGCR1.Text = "---"
            frmResult.LblGCR1.ForeColor = Color.Black
        Else
            frmResult.LblGCR1.Text = "OUT"
            frmResult.LblGCR1.ForeColor = Color.Red
        End If
        If Result(3).GCFlg = 1 Then
            frmResult.LblGCR2.Text = "OK"
            frmResult.LblGCR2.ForeColor = Color.Blue
        ElseIf Result(3).GCFlg = 0 Then
            frmResult.LblGCR2.Text = "---"
            frmResult.LblGCR2.ForeColor = Color.Black
        Else
            frmResult.LblGCR2.Text = "OUT"
            frmResult.LblGCR2.ForeColor = Color.Red
        End If
        ' Kangen values are formatted directly, without the NaN guard used for GM, D005 and D.
        frmResult.LblKangenTitle.Text = "許容値(" & Format(KangenLimit, "0.000") & "m)"
        frmResult.LblKangen0.Text = Format(Result(0).Kangen, "0.000")
        frmResult.LblKangen1.Text = Format(Result(2).Kangen, "0.000")
        frmResult.LblKangen2.Text = Format(Result(3).Kangen, "0.000")
        ' The Kangen flags for the three columns follow the 1 / -1 / other rule.
        If Result(0).KangenFlg = 1 Then
            frmResult.LblKangenR0.Text = "OK"
            frmResult.LblKangenR0.ForeColor = Color.Blue
        ElseIf Result(0).KangenFlg = -1 Then
            frmResult.LblKangenR0.Text = "OUT"
            frmResult.LblKangenR0.ForeColor = Color.Red
        Else
            frmResult.LblKangenR0.Text = "---"
            frmResult.LblKangenR0.ForeColor = Color.Black
        End If
        If Result(2).KangenFlg = 1 Then
            frmResult.LblKangenR1.Text = "OK"
            frmResult.LblKangenR1.ForeColor = Color.Blue
        ElseIf Result(2).KangenFlg = -1 Then
            frmResult.LblKangenR1.Text = "OUT"
            frmResult.LblKangenR1.ForeColor = Color.Red
        Else
            frmResult.LblKangenR1.Text = "---"
            frmResult.LblKangenR1.ForeColor = Color.Black
        End If
        If Result(3).KangenFlg = 1 Then
            frmResult.LblKangenR2.Text = "OK"
            frmResult.LblKangenR2.ForeColor = Color.Blue
        ElseIf Result(3).KangenFlg = -1 Then
            frmResult.LblKangenR2.Text = "OUT"
            frmResult.LblKangenR2.ForeColor = Color.Red
        Else
            frmResult.LblKangenR2.Text = "---"
            frmResult.LblKangenR2.ForeColor = Color.Black
        End If
        ' The Suetuke title and values follow the same pattern as the Kangen block above.
        frmResult.LblSuetukeTitle.Text = "許容値(" & Format(SuetukeLimit, "0.000") & "m)"
        frmResult.LblSuetuke0.Text = Format(Result(0).Suetuke, "0.000")
        frmResult.LblSuetuke1.Text = Format(Result(2).Suetuke, "0.000")
        frmResult.LblSuetuke2.Text = Format(Result(3).Suetuke, "0.000")

        ' The Suetuke flags for columns 0, 1 and 2 come from Result(0), Result(2) and Result(3) in
        ' that order.
        If Result(0).SuetukeFlg = 1 Then
            frmResult.LblSuetukeR0.Text = "OK"
            frmResult.LblSuetukeR0.ForeColor = Color.Blue
        ElseIf Result(0).SuetukeFlg = -1 Then
            frmResult.LblSuetukeR0.Text = "OUT"
            frmResult.LblSuetukeR0.ForeColor = Color.Red
        Else
            frmResult.LblSuetukeR0.Text = "---"
            frmResult.LblSuetukeR0.ForeColor = Color.Black
        End If
        If Result(2).SuetukeFlg = 1 Then
            frmResult.LblSuetukeR1.Text = "OK"
            frmResult.LblSuetukeR1.ForeColor = Color.Blue
        ElseIf Result(2).SuetukeFlg = -1 Then
            frmResult.LblSuetukeR1.Text = "OUT"
            frmResult.LblSuetukeR1.ForeColor = Color.Red
        Else
            frmResult.LblSuetukeR1.Text = "---"
            frmResult.LblSuetukeR1.ForeColor = Color.Black
        End If
        If Result(3).SuetukeFlg = 1 Then
            frmResult.LblSuetukeR2.Text = "OK"
            frmResult.LblSuetukeR2.ForeColor = Color.Blue
        ElseIf Result(3).SuetukeFlg = -1 Then
            frmResult.LblSuetukeR2.Text = "OUT"
            frmResult.LblSuetukeR2.ForeColor = Color.Red
        Else
            frmResult.LblSuetukeR2.Text = "---"
            frmResult.LblSuetukeR2.ForeColor = Color.Black
        End If
    End Sub
    ''' <summary>
    ''' Returns Object, so a NaN input gives the Integer 0 and Format shows "0.000". Any other
    ''' value, including infinities, is returned unchanged as a Double.
    ''' </summary>
    Function DispNotNaN(ByVal V As Double) As Object
        If Double.IsNaN(V) Then
            DispNotNaN = 0
        Else
            DispNotNaN = V
        End If
    End Function
End Class
