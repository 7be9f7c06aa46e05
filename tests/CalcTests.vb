Imports System.Reflection

''' <summary>
''' Calculation, ballast, results and figures, each run from the started program (the real start
''' path, the main form's pages and handlers).
''' </summary>
Public Class CalcTests
    <Fact>
    Public Sub FunMarumeRoundsToTheUnit()
        Hensu.MaruSw = 0
        Assert.Equal(1.235, funMarume(1.2345, 0.001, 0), 9)
        Assert.Equal(-2.5, funMarume(-2.45, 0.1, 0), 9)
    End Sub

    ''' <summary>
    ''' Plain box: one cell, L 20 m (法線平行) × B 10 m (法線直角) × H 10 m, walls 0.5 m, floor 0.5 m,
    ''' haunch t 0.2 m, γc 24, γw 10.1 kN/m3. By hand:
    '''   outer 20·10·10 = 2000, cell 19·9·9.5 = 1624.5,
    '''   vertical haunches 4·(t²/2)·9.5 = 0.76, floor haunches (t²/2)·2·(18.6 + 8.6) = 1.088,
    '''   joint haunches (prism − pyramid) 4·(2/3)·(t²/2)·t = 0.0107 → V = 377.359 m3,
    '''   W = 24·V = 9056.61 kN, d = W / (10.1·200) = 4.483 m, KB = d/2 = 2.242,
    '''   KG = (2000·5 − 1624.5·5.25 + 0.76·5.25 + 1.088·(0.5 + t/3) + 0.0107·0.57) / V = 3.911,
    '''   BM = I/V = (20·10³/12) / (200·4.483) = 1.859, GM = 2.242 + 1.859 − 3.911 = 0.190 &lt; 0.05d = 0.224 (OUT),
    '''   乾舷 = 10 − 4.483 = 5.517 ≥ 1.000 (OK).
    ''' </summary>
    <Fact>
    Public Sub PlainBoxAgreesWithTheHandCalculation()
        Dim main As String = "", detail As String = ""
        Ui.Started(Sub(f)
                    TypePlainBox(f)
                    f.ToolStripButton12.PerformClick()          '初期バラスト: CalAntei
                    f.PictureBox初期バラスト.Refresh()              'its paint shows the results
                    main = f.LblGM1.Text & " " & f.LblGMR1.Text & " " & f.Lbl005d1siki.Text & " " & f.Lbl005d1.Text & " " &
                           f.LblΔGC1.Text & " " & f.LblGCR1.Text & " " & f.LblKangen1.Text & " " & f.LblKangenR1.Text
                    Ui.Answer = Function(d)
                                    Dim r = TryCast(d, DRALEZA.frmResult)
                                    If r Is Nothing Then Return False
                                    detail = r.LblGM0.Text & " " & r.LblD0.Text & " " & r.LblGMR2.Text & " " & r.LblKangen1.Text & " " & r.LblCx0.Text & " " & r.LblCy0.Text
                                    r.Close()
                                    Return True
                                End Function
                    f.Button35.PerformClick()                   '結果詳細
                End Sub)
        With Hensu.Result(0)
            Assert.Equal(9056.61, .W, 1)
            Assert.Equal(4.483, .D, 3)
            Assert.Equal(3.911, .G.Z, 3)
            Assert.Equal(2.242, .C.Z, 3)
            Assert.Equal(0.19, .GM, 3)
        End With
        Assert.Equal("0.190 OUT 0.05x4.483 =0.224 0.0000 OK 5.517 OK", main)
        Assert.Equal("0.190 4.483 OUT 5.517 10.000 5.000", detail)
    End Sub

    ''' <summary>
    ''' Every caisson type, typed and then saved and read back, calculates: the draft is the weight
    ''' over γw times the body's base area, the 異形部 angle comes from L1, L2 and the width, and a
    ''' sloped front wall or slits take weight off the standard box.
    ''' </summary>
    <Fact>
    Public Sub EachCaissonTypeCalculates()
        Dim W(4), again(4) As Double, θ As String = ""
        Dim file As String = System.IO.Path.GetTempFileName()
        Try
            Ui.Started(Sub(f)
                        Dim opts = {f.OptKtype1, f.OptKtype2, f.OptKtype3, f.OptKtype4, f.OptKtype5}
                        For k = 0 To 4
                            opts(k).Checked = True
                            TypeTwoByThree(f)
                            f.ToolStripButton12.PerformClick()
                            If k = 3 Then θ = f.Txtθ.Text
                            W(k) = Hensu.Result(0).W
                            Dim area = Hensu.Men.First(Function(m) m.Type = 0 AndAlso m.Zo = 1).SA
                            Assert.True(W(k) > 5000, "type " & k & ": W " & W(k))
                            Assert.Equal(W(k) / (10.1 * area), Hensu.Result(0).D, 3)
                            Assert.False(Double.IsNaN(Hensu.Result(0).GM), "type " & k)
                            ' The saved file reads back into the same caisson and result.
                            IO.FileWrite_Stream(file, 0)
                            f.ToolStripButton9.PerformClick()
                            f.MenuItem_New.PerformClick()
                            Assert.Equal(0, IO.FileRead(file))
                            f.SetValue()
                            f.ToolStripButton12.PerformClick()
                            again(k) = Hensu.Result(0).W
                            f.ToolStripButton9.PerformClick()
                        Next
                    End Sub)
        Finally
            System.IO.File.Delete(file)
        End Try
        Assert.Equal(W, again)
        ' tan θ = 9.15 / (14 − 10)
        Assert.Equal("66.387", θ)
        Assert.True(W(2) < W(0), "前壁傾斜 cuts the front wall")
        Assert.True(W(1) < W(0), "スリット and 遊水部 take weight off")
    End Sub

    ''' <summary>
    ''' 初期バラスト 0.1 m in the plain box's cell adds 22.6 kN/m3 × 16.27 m3 (the floor haunches
    ''' narrow the cell there: ∫ (18.6 + 2z)(8.6 + 2z) dz over 0..0.1 less the corner haunches),
    ''' deepens the draft and lowers G; − takes it away again. 調整バラスト at a pitch of 1 m comes on
    ''' top of it. 充填 (for 異形函) fills the cell.
    ''' </summary>
    <Fact>
    Public Sub BallastMovesTheResults()
        Dim r0, r2a, r2b, r3 As Hensu.ResultPara, dflg As Integer, filled, fillFlag As Integer, rFill As Hensu.ResultPara, rNoFill As Hensu.ResultPara
        Ui.Started(Sub(f)
                    TypePlainBox(f)
                    f.ToolStripButton12.PerformClick()
                    f.PictureBox初期バラスト.Refresh()
                    r0 = Hensu.Result(2)
                    ' A click inside the cell selects it.
                    Dim b = Hensu.Path_FB(0).Area.GetBounds()
                    Handler(f, "PictureBox13_MouseDown", f.PictureBox初期バラスト, New MouseEventArgs(MouseButtons.Left, 1, CInt(b.X + b.Width / 2), CInt(b.Y + b.Height / 2), 0))
                    dflg = Hensu.Path_FB(0).DFlg
                    ' The ballast buttons are disabled in evaluation mode: their handlers are called.
                    Handler(f, "BtnPlusFB_Click")
                    r2a = Hensu.Result(2)
                    Handler(f, "BtnMinusFB_Click")
                    r2b = Hensu.Result(2)
                    Handler(f, "BtnPlusFB_Click")
                    f.ToolStripButton11.PerformClick()
                    f.PictureBox調整バラスト.Refresh()
                    f.Button27.PerformClick()                   '全選択
                    f.cmbSBPitch.SelectedIndex = 3              '1 m
                    Handler(f, "BtnPlusSB_Click")
                    r3 = Hensu.Result(3)
                    ' 充填 fills the selected cell of a 異形函.
                    f.ToolStripButton9.PerformClick()
                    f.OptKtype4.Checked = True
                    TypeTwoByThree(f)
                    f.ToolStripButton12.PerformClick()
                    f.PictureBox初期バラスト.Refresh()
                    rNoFill = Hensu.Result(0)
                    f.Button43.PerformClick()
                    DataFlg = 0
                    Handler(f, "BtnFill_Click")
                    fillFlag = DataFlg
                    filled = Hensu.FB.UmeFlg(0, 0)
                    rFill = Hensu.Result(0)
                    Handler(f, "BtnFill_Click")
                End Sub)
        Assert.Equal(1, dflg)
        Assert.Equal(22.6 * 16.27, r2a.W - r0.W, 0)
        Assert.True(r2a.D > r0.D AndAlso r2a.G.Z < r0.G.Z)
        Assert.Equal(r0.W, r2b.W, 3)
        Assert.True(r3.W > r2a.W + 18 * 160, "調整バラスト 1 m: " & r3.W)
        Assert.True(r3.G.Z < r2a.G.Z)
        Assert.Equal(1, filled)
        Assert.Equal(1, fillFlag)
        Assert.True(rFill.W > rNoFill.W + 1000, "充填: " & rFill.W & " / " & rNoFill.W)
    End Sub

    ''' <summary>
    ''' 自動計算 on the plain box made 12 m high (GM OUT without ballast) raises its 調整バラスト by
    ''' the バラスト計算ピッチ (0.1 m) until GM is OK. The weight grows by 18 kN/m3 times the ballast:
    ''' the cell 19·9 less the vertical haunches 4·0.02 over the height h, less the floor and joint
    ''' haunches 1.088 + 0.0107 (as in the hand calculation above).
    ''' </summary>
    <Fact>
    Public Sub AutoBallastRaisesTheAdjustmentUntilGMIsOK()
        Dim r0, r3, rLess As Hensu.ResultPara, h As Double, shown As String = ""
        Ui.Started(Sub(f)
                    TypePlainBox(f)
                    f.TxtKH.Text = "12.000"
                    f.TxtCalPitch.Text = "0.100"
                    f.ToolStripButton11.PerformClick()
                    f.PictureBox調整バラスト.Refresh()
                    r0 = Hensu.Result(3)
                    ' 自動計算 is disabled in evaluation mode: its handler is called.
                    Handler(f, "BtnAutoSB_Click")
                    r3 = Hensu.Result(3)
                    h = Hensu.SB.BalAtu(0, 0)
                    f.PictureBox調整バラスト.Refresh()
                    shown = f.LblGMR1.Text & " " & f.LblGMR2.Text
                    ' one step less leaves GM OUT
                    f.Button27.PerformClick()                   '全選択
                    f.cmbSBPitch.Text = "0.100"
                    Handler(f, "BtnMinusSB_Click")
                    rLess = Hensu.Result(3)
                End Sub)
        Assert.Equal(-1, r0.GMFlg)
        Assert.Equal(1, r3.GMFlg)
        Assert.True(h > 0.2, "h = " & h)
        Assert.Equal(0.0, Math.IEEERemainder(h, 0.1), 6)
        Assert.Equal(18 * (170.92 * h - 1.0987), r3.W - r0.W, 0)
        Assert.Equal("OK OK", shown)
        Assert.Equal(-1, rLess.GMFlg)
    End Sub

    ''' <summary>
    ''' Every figure paints into a bitmap, and 拡大, 縮小 (each with a mouse rectangle) and 全表示
    ''' change the scale of the plan.
    ''' </summary>
    <Fact>
    Public Sub FiguresPaintAndZoom()
        Dim drawn As New List(Of String), z(3) As Double
        Ui.Started(Sub(f)
                    f.OptKtype5.Checked = True
                    TypeTwoByThree(f)
                    f.ToolStripButton8.PerformClick()           '模式図
                    f.ToolStripButton12.PerformClick()
                    f.ToolStripButton11.PerformClick()
                    f.ToolStripButton13.PerformClick()          '結果図
                    For Each pb In New PictureBox() {f.PictureBox6, f.PictureBox17, f.PictureBox2, f.PictureBox3, f.PictureBox1, f.PictureBox初期バラスト, f.PictureBox調整バラスト, f.PictureBox4}
                        Using bmp As New Bitmap(pb.Width, pb.Height)
                            pb.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
                            Dim n = 0
                            For y = 0 To bmp.Height - 1 Step 2
                                For x = 0 To bmp.Width - 1 Step 2
                                    If bmp.GetPixel(x, y).ToArgb() <> pb.BackColor.ToArgb() Then n += 1
                                Next
                            Next
                            If n > 100 Then drawn.Add(pb.Name)
                        End Using
                    Next
                    f.ToolStripButton8.PerformClick()
                    z(0) = f.z_scl
                    Dim w = f.PictureBox17.Width, h = f.PictureBox17.Height
                    f.Button91.PerformClick()                   '拡大
                    Handler(f, "PictureBox17_MouseDown", f.PictureBox17, New MouseEventArgs(MouseButtons.Left, 1, w \ 4, h \ 4, 0))
                    Handler(f, "PictureBox17_MouseDown", f.PictureBox17, New MouseEventArgs(MouseButtons.Left, 1, w * 3 \ 4, h * 3 \ 4, 0))
                    z(1) = f.z_scl
                    f.Button38.PerformClick()                   '縮小
                    Handler(f, "PictureBox17_MouseDown", f.PictureBox17, New MouseEventArgs(MouseButtons.Left, 1, w \ 4, h \ 4, 0))
                    Handler(f, "PictureBox17_MouseDown", f.PictureBox17, New MouseEventArgs(MouseButtons.Left, 1, w * 3 \ 4, h * 3 \ 4, 0))
                    z(2) = f.z_scl
                    f.Button25.PerformClick()                   '全表示
                    z(3) = f.z_scl
                End Sub)
        Assert.Equal({"PictureBox6", "PictureBox17", "PictureBox2", "PictureBox3", "PictureBox1", "PictureBox初期バラスト", "PictureBox調整バラスト", "PictureBox4"}, drawn)
        Assert.True(z(1) > 1.5 * z(0), "拡大 " & z(0) & " → " & z(1))
        Assert.True(z(2) < z(1) / 1.5, "縮小 " & z(1) & " → " & z(2))
        Assert.Equal(z(0), z(3), 6)
    End Sub

    ''' <summary>
    ''' The dimension pages: with L2 computed it follows θ; a wall typed and left is formatted and
    ''' the total width follows it; 入力不可項目のセット then brings L2 = L1 − H / tan θ up to date;
    ''' 参考値 shows the front face; the name buttons and the rounding choice reach the data.
    ''' </summary>
    <Fact>
    Public Sub DimensionPagesFollowTheirInputs()
        Dim texts As New List(Of String)
        Ui.Started(Sub(f)
                    f.OptKtype5.Checked = True
                    TypeTwoByThree(f)
                    f.ToolStripButton10.PerformClick()          '寸法
                    f.TabControl2.SelectedIndex = 2             '異形部
                    f.OptIkeibu3.Checked = True                 'L2 is computed
                    f.Txtθ.Text = "60.000"
                    texts.Add(f.TxtL2.Text)
                    f.TxtMae.Text = "0.6"
                    Handler(f, "TxtRSzA1_Leave", f.TxtMae, EventArgs.Empty)
                    texts.Add(f.TxtMae.Text)
                    texts.Add(f.LblRAll2.Text)
                    Handler(f, "BtnICal1_Click")                'the button is hidden (Visible = False)
                    texts.Add(f.TxtL2.Text)
                    f.TabControl2.SelectedIndex = 3             'スリット部
                    f.Button16.PerformClick()                   '参考値
                    texts.Add(f.Label105.Text)
                    f.ToolStripButton9.PerformClick()           '設計条件
                    f.TabControl1.SelectedIndex = 1
                    f.BtnNameBou.PerformClick()
                    f.TabControl1.SelectedIndex = 0
                    f.OptMaruNo.Checked = True
                    f.ToolStripButton10.PerformClick()
                    texts.Add(Hensu.TitleUR(0) & Hensu.TitleUR(1) & Hensu.MaruSw)
                    f.ToolStripButton9.PerformClick()
                    f.TabControl1.SelectedIndex = 1
                    f.BtnNameKei.PerformClick()
                    f.TabControl1.SelectedIndex = 0
                    f.OptMaru4.Checked = True
                    f.ToolStripButton10.PerformClick()
                    texts.Add(Hensu.TitleUR(0) & Hensu.TitleUR(1) & Hensu.MaruSw)
                End Sub)
        Dim tan60 = Math.Tan(Math.PI / 3)
        Assert.Equal({Format(14 - 9.3 / tan60, "0.000"), "0.600", "法線直角方向 = 9.400 m", Format(14 - 9.4 / tan60, "0.000"),
                      "←前壁前面位置9.4m", "港外側港内側-1", "海側陸側0"}, texts)
    End Sub

    '---- 入力と起動 ----

    ''' <summary>Calls a handler of the form (Private ones too), as its control would.</summary>
    Shared Sub Handler(f As DRALEZA.frmMain, name As String, ParamArray args As Object())
        If args.Length = 0 Then args = {f, EventArgs.Empty}
        Try
            GetType(DRALEZA.frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(f, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    Shared Sub TypePlainBox(f As DRALEZA.frmMain)
        f.OptKtype1.Checked = True
        f.ComboRNA.SelectedIndex = 0
        f.ComboRN1.SelectedIndex = 0
        f.TxtKH.Text = "10.000"
        f.TxtMae.Text = "0.500" : f.TxtKou.Text = "0.500" : f.TxtSokuHyou.Text = "0.500"
        f.TxtHanti.Text = "0.200" : f.TxtTei.Text = "0.500"
        f.TxtRSzA1.Text = "9.000" : f.TxtRSz11.Text = "19.000"
    End Sub

    ''' <summary>
    ''' 2 × 3 cells of 4 m: B = 0.5 + 4 + 0.25 + 4 + 0.4 = 9.15, L = 0.4 + 3·4 + 2·0.25 + 0.4 = 13.3;
    ''' 遊水部 8 m high, front slope 60°, 異形部 L1 14 and L2 10 with θ computed, two slits per cell.
    ''' </summary>
    Shared Sub TypeTwoByThree(f As DRALEZA.frmMain)
        f.ComboRNA.SelectedIndex = 1
        f.ComboRN1.SelectedIndex = 2
        f.TxtKH.Text = "10.000"
        f.TxtMae.Text = "0.500" : f.TxtKou.Text = "0.400" : f.TxtSokuHyou.Text = "0.400"
        f.TxtKakuCok.Text = "0.250" : f.TxtKakuHei.Text = "0.250"
        f.TxtHanti.Text = "0.200" : f.TxtTei.Text = "0.500"
        f.TxtRSzA1.Text = "4.000" : f.TxtRSzA2.Text = "4.000"
        f.TxtRSz11.Text = "4.000" : f.TxtRSz12.Text = "4.000" : f.TxtRSz13.Text = "4.000"
        f.TxtYH.Text = "8.000" : f.TxtKouY.Text = "0.400" : f.TxtKakuY.Text = "0.250"
        f.TxtRSz1Y1.Text = "4.000" : f.TxtRSz1Y2.Text = "4.000" : f.TxtRSz1Y3.Text = "4.000"
        f.TxtKeisyaSoku.Text = "0.500" : f.TxtKeisyaDo.Text = "60.000" : f.TxtKeisyaEnchoku.Text = "3.000" : f.TxtKeisyaSizumi.Text = "1.000"
        f.TxtSokuIkei.Text = "0.400"
        f.OptIkeibu1.Checked = True
        f.TxtL1.Text = "14.000" : f.TxtL2.Text = "10.000"
        If f.GetKtype() = 1 OrElse f.GetKtype() = 4 Then
            f.TxtSlitH.Text = "3.000" : f.TxtSlitKatan.Text = "4.000"
            f.TabControl2.SelectedIndex = 3             'スリット部: the grid is built
            f.TxtSlitN.Text = "2" : f.TxtSlitKyori.Text = "0.500" : f.TxtSlitB.Text = "0.600" : f.TxtSlitKankaku.Text = "0.800"
            Ui.Answer = Function(d)
                            d.DialogResult = DialogResult.Yes
                            d.Close()
                            Return True
                        End Function
            Handler(f, "Button1_Click")                 '一括指定をグリッドへ
            Ui.Answer = Nothing
            f.TabControl2.SelectedIndex = 0
        End If
    End Sub
End Class
