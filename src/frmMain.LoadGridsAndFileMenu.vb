' Runs the main form: on load it picks a license mode, checks the license, hides the recent-file
' items, resets the data with Syokika, copies the globals into the controls with SetValue, lays
' out the tab controls and loads the pictures and grid images. The File menu handlers call
' SaveCheck before New or Open unless SP_MODE is -1, then return the view to the same starting
' state that Load sets. Grid helpers move slit details (SlitPar) and 任意荷重 loads (EtcK) between the
' globals and AEC_GRID controls: Make/Set write the globals into a grid, Get reads them back.
' SetValue only copies values, so it must run after the globals are filled.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title ends in 無題 until a file is opened; 新規作成 sets the same text again.
        Me.Text = My.Application.Info.Title & " Ver." & SystemVer & " - 無題"

        ' Both license objects are created before NetMode is read, so either one is ready
        ' whichever mode is chosen.
        g_WebLicense = New AECLicense2.Class1
        oSuperPro = New Superpro()
        'SPMODEの設定  SPMODE=0の時ｽｰﾊﾟｰﾌﾟﾛ使用
        '              SPMODE=1の時ﾊｰﾋﾟｰ使用
        '              SPMODE=2の時ｳｪﾌﾞﾗｲｾﾝｽ使用
        '                    =-1ｺﾝﾊﾟｲﾙ中はﾗｲｾﾝｽ無し
        GetNetMode()
        ' A NetMode of 99 takes the same web-license path as 2.
        If NetMode = 99 Then NetMode = 2

        ' These registry values are read in every mode, but only the web-license case below passes
        ' them on, to login1, ymd and lock.
        g_UserName = GetRegValue("Software\AEC Applications\AECLicense2", "NAME")
        g_UserID = GetRegValue("Software\AEC Applications\AECLicense2\DRALEZA", "UID")
        g_PDC = GetRegWORD("Software\AEC Applications\AECLicense2\DRALEZA", "PDC")
        g_UserPass = GetRegValue("Software\AEC Applications\AECLicense2\DRALEZA", "PKEY")
        g_UserPcno = GetRegValue("Software\AEC Applications\AECLicense2", "PCNO")

        ' The SP_MODE set here decides later behaviour: FormClosing, 新規作成 and Open skip SaveCheck
        ' when it is -1, and an unknown NetMode sets it to -1.
        Select Case NetMode
            Case 0          'ネットプロテクト無し
                Call Sp_Pro_Env()
            Case 1          'ハードプロテクト
                SP_MODE = funLogin()
            Case 2          'ウェブライセンス
                SP_MODE = g_WebLicense.login1(216, "WKFA2", Srial_No, g_UserID, g_UserPass, g_UserName, g_UserPcno, 1)
                ' Only a positive login result goes on to ymd and lock, and Avoid is called only
                ' when lock returns True and NetKey_Avoid also returns True.
                If SP_MODE > 0 Then
                    g_WebLicense.ymd(216, "WKFA2", Srial_No, g_UserID, g_UserPass, g_UserName, LMDate, TDDate, g_ModeFlag)
                    If g_WebLicense.lock(216, "WKFA2", Srial_No, g_UserID, g_UserPass, g_UserName) = True Then
                        g_Avoid = NetKey_Avoid()
                        If g_Avoid = True Then g_WebLicense.Avoid(216, "WKFA2", Srial_No, g_UserID, g_UserPass, g_UserName)
                    End If
                End If
                ' A login result of -99 is replaced by whatever NetKey_On returns.
                If SP_MODE = -99 Then
                    SP_MODE = NetKey_On()
                End If
            Case Else
                SP_MODE = -1
        End Select
        ' Expiry_Msg and Sp_Pro_Menu_Check run after SP_MODE has its final value for every
        ' NetMode.
        Call Expiry_Msg(Me)

        Call Sp_Pro_Menu_Check()    'ｽｰﾊﾟｰﾌﾟﾛ Menuのｸﾞﾚｰ処理
        起動時に最新ﾊﾞｰｼﾞｮﾝをチェックVToolStripMenuItem.Checked = g_VerCheckFlag
        ' RecentFile holds the five recent-file menu items at indices 0 to 4. MenuItem_Open_Click
        ' finds the sender in this array to tell a recent-file click from the Open command, so the
        ' array must be filled before any menu click.
        ReDim RecentFile(4)
        RecentFile(0) = MenuItem_RecentFile01
        RecentFile(1) = MenuItem_RecentFile02
        RecentFile(2) = MenuItem_RecentFile03
        RecentFile(3) = MenuItem_RecentFile04
        RecentFile(4) = MenuItem_RecentFile05

        Dim I As Integer
        For I = 0 To 4
            RecentFile(I).Visible = False
        Next I

        ' Syokika runs before SetValue because SetValue only copies the globals into the controls.
        ' The load grid is filled again by Make_Grid_任意荷重 further down.
        Syokika()
        SetValue()
        Call GetRecentFile()

        ' TabControl1 fills the space between ToolStrip2 and StatusStrip1 and is 2 pixels narrower
        ' than the form; 新規作成 and Open repeat this layout.
        TabControl1.Top = ToolStrip2.Bottom
        TabControl1.Left = 0
        TabControl1.Height = StatusStrip1.Top - ToolStrip2.Bottom
        TabControl1.Width = Me.Width - 2

        ' Of the six tab controls only TabControl1 is shown at start; 新規作成 and Open reset to the
        ' same state.
        TabControl1.Visible = True
        TabControl2.Visible = False
        TabControl3.Visible = False
        TabControl4.Visible = False
        TabControl5.Visible = False
        TabControl6.Visible = False

        OptIkeibu1.Checked = True    '一般部
        設計条件ToolStripMenuItem.Checked = True

        ' The shape picture's file name includes KType, so it matches the type in use when the
        ' form loads. Calling Load reads each file right away instead of in the background.
        PictureBox7.ImageLocation = BRINERIA_PATH & "/Material/Ｍケーソン形状" & KType & ".PNG"
        PictureBox7.Load()
        PictureBox11.ImageLocation = BRINERIA_PATH & "/Material/M許容値.png"
        PictureBox11.Load()
        PictureBox10.ImageLocation = BRINERIA_PATH & "/Material/M異形部.png"
        PictureBox10.Load()
        PictureBox5.ImageLocation = BRINERIA_PATH & "/Material/Mケーソン高さ.png"
        PictureBox5.Load()
        PictureBox9.ImageLocation = BRINERIA_PATH & "/Material/Mスリット幅縦.png"
        PictureBox9.Load()
        PictureBox8.ImageLocation = BRINERIA_PATH & "/Material/M傾斜傾斜壁.png"
        PictureBox8.Load()

        Label104.Text = "X" & "参考値"
        Label105.Text = "Y" & "参考値"
        Label106.Text = "Z" & "参考値"

        ' GcImg keeps three bitmaps in fixed slots 0 to 2, taken from the Material folder.
        ReDim GcImg(2)
        GcImg(0) = New Bitmap(BRINERIA_PATH & "/Material/G_BAR.GIF")
        GcImg(1) = New Bitmap(BRINERIA_PATH & "/Material/G_ON.GIF")
        GcImg(2) = New Bitmap(BRINERIA_PATH & "/Material/G_OFF.GIF")

        ' Make_Grid_任意荷重 sizes the load grid from the form's panels and fills it from EtcK itself.
        Make_Grid_任意荷重(AeC_GRID任意荷重)
        Call ResultSyokia()
        ToolStripButton8.Checked = False
        ToolStripButton9.Checked = True
        ToolStripButton10.Checked = False
        ToolStripButton11.Checked = False
        ToolStripButton12.Checked = False
        ToolStripButton13.Checked = False

        ToolStripStatusLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' The save check runs only when AUTO_SW is False and SP_MODE is not -1. A vbCancel from
    ''' SaveCheck keeps the form open, and MenuItem_End relies on this check. In any other case
    ''' e.Cancel is left as it is.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If AUTO_SW = False AndAlso SP_MODE <> -1 Then
            Dim Ret As Integer
            Ret = SaveCheck()
            If Ret = vbCancel Then
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Blanks both sets of result labels (suffixes 1 and 2). Load, 新規作成 and Open call it so no
    ''' result from an earlier data set stays on screen.
    ''' </summary>
    Private Sub ResultSyokia()
        LblGM1.Text = ""
        Lbl005d1siki.Text = ""
        LblGMR1.Text = ""
        Lbl005d1.Text = ""

        LblGx1.Text = ""
        LblCx1.Text = ""
        LblΔGC1.Text = ""
        LblGCR1.Text = ""

        LblGy1.Text = ""
        LblCy1.Text = ""
        LblKangen1.Text = ""
        LblKangenR1.Text = ""
        LblSuetuke1.Text = ""
        LblSuetukeR1.Text = ""

        LblGM2.Text = ""
        Lbl005d2siki.Text = ""
        LblGMR2.Text = ""
        Lbl005d2.Text = ""

        LblGx2.Text = ""
        LblCx2.Text = ""
        LblΔGC2.Text = ""
        LblGCR2.Text = ""

        LblGy2.Text = ""
        LblCy2.Text = ""
        LblKangen2.Text = ""
        LblKangenR2.Text = ""
        LblSuetuke2.Text = ""
        LblSuetukeR2.Text = ""
    End Sub

    ''' <summary>
    ''' Lays out the slit grid with one column per chamber and 13 rows. Row 0 is the slit count; row
    ''' 2J+1 is the distance before slit J and row 2J+2 is the width of slit J, so the grid holds at
    ''' most six slits.
    ''' </summary>
    Private Sub MakeAndSet_Grid_Slit(ByVal Grid As AEC_GRID)
        'スリット部詳細の設定
        Grid.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 11) '2005/05/26 追加 
        Dim vWidth As Single
        Dim vHeight As Single

        vWidth = 0
        vHeight = 0
        ' The header loop below indexes GetRNum1() columns, so the grid needs at least that many
        ' after this call.
        Grid.Set_GridofRowCount_TxtAll(GetRNum1())
        Grid.RowCount = 13
        Grid.AEC_RowCount = 13

        Grid.RowHeadersWidth = 240
        vWidth = Grid.RowHeadersWidth
        vHeight = Grid.ColumnHeadersHeight

        Dim I As Integer
        For I = 0 To GetRNum1() - 1
            Grid.Columns(I).HeaderText = CStr(I + 1) & "室"
        Next I

        Dim J As Integer
        For I = 0 To Grid.RowCount - 1
            Grid.Rows(I).Height = 23
        Next I

        For I = 0 To Grid.Columns.Count - 1
            Grid.Columns(I).Width = 60
        Next I

        ' The width always allows for eight 60-pixel columns, whatever the chamber count: 240 + 60
        ' × 8 = 720, so Width is 725. Height is ColumnHeadersHeight + 23 × 13 =
        ' ColumnHeadersHeight + 299, plus 5.
        vWidth = vWidth + (Grid.Columns(0).Width * 8) '2005/05/26 修正
        vHeight = vHeight + (Grid.Rows(0).Height * Grid.RowCount)
        Grid.Width = vWidth + 5
        Grid.Height = vHeight + 5

        Grid.TopLeftHeaderCell.Value = "スリット詳細"

        Grid.Rows(0).HeaderCell.Value = "スリット数  "
        Grid.Rows(1).HeaderCell.Value = "スリット間距離Ａ(m)"
        Grid.Rows(2).HeaderCell.Value = "スリット幅①(m)"
        Grid.Rows(3).HeaderCell.Value = "スリット間距離Ｂ①～②(m)"
        Grid.Rows(4).HeaderCell.Value = "スリット幅②(m)"
        Grid.Rows(5).HeaderCell.Value = "スリット間距離Ｂ②～③(m)"
        Grid.Rows(6).HeaderCell.Value = "スリット幅③(m)"
        Grid.Rows(7).HeaderCell.Value = "スリット間距離Ｂ③～④(m)"
        Grid.Rows(8).HeaderCell.Value = "スリット幅④(m)"
        Grid.Rows(9).HeaderCell.Value = "スリット間距離Ｂ④～⑤(m)"
        Grid.Rows(10).HeaderCell.Value = "スリット幅⑤(m)"
        Grid.Rows(11).HeaderCell.Value = "スリット間距離Ｂ⑤～⑥(m)"
        Grid.Rows(12).HeaderCell.Value = "スリット幅⑥(m)"
        Grid.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.AEC_LineNoFlag = False

        Dim MaxCol As Integer
        MaxCol = Grid.ColumnCount

        ' Every column is first set to three decimals; then row 0, which holds a whole slit count,
        ' is set to no decimals.
        For I = 0 To MaxCol - 1
            Grid.Set_KetaMoji(I, "#0.000", True) '全体の有効け数の設定

            Grid.Set_KetaMoji(I, 0, "#0", True) '各行の有効け数の設定
        Next I

        ' SlitPar must have an entry for every grid column, and N may be at most 6 because row
        ' J*2+2 reaches 12 at J = 5. For example, N = 2 fills rows 0 to 4. A chamber with N = 0
        ' has none of its cells written here.
        For I = 0 To MaxCol - 1
            If SlitPar(I).N > 0 Then
                Grid.Rows(0).Cells(I).Value = Format(SlitPar(I).N, "0")
                For J = 0 To SlitPar(I).N - 1
                    Grid.Rows(J * 2 + 1).Cells(I).Value = Format(SlitPar(I).Kankaku(J), "0.000")
                    Grid.Rows(J * 2 + 2).Cells(I).Value = Format(SlitPar(I).B(J), "0.000")
                Next
            End If
        Next I

        Grid.StandardTab = True
        ' The current cell is set to the top-left cell and then deselected, so the grid opens with
        ' nothing highlighted.
        Grid.CurrentCell = Grid(0, 0)

        Grid.CurrentCell.Selected = False
        Grid.CurrentRow.Selected = False
        '2005/05/26(Thu) 修正完

    End Sub

    ''' <summary>
    ''' Reads the slit grid back into SlitPar, reading only as many distance and width rows as each
    ''' column's count says.
    ''' </summary>
    Private Sub Get_Grid_Slit(ByVal Grid As AEC_GRID)
        'スリット部詳細の情報をグリッドからSlitParに設定する
        Dim I, J As Integer
        For I = 0 To Grid.ColumnCount - 1
            ' Val turns an empty or non-numeric cell into 0, which leaves that chamber with no
            ' slits (and a blank distance or width 0).
            SlitPar(I).N = Val(Grid.Rows(0).Cells(I).Value)
            For J = 0 To SlitPar(I).N - 1
                SlitPar(I).Kankaku(J) = Val(Grid.Rows(J * 2 + 1).Cells(I).Value)
                SlitPar(I).B(J) = Val(Grid.Rows(J * 2 + 2).Cells(I).Value)
            Next J
        Next I
        ' BSoutai(J) is the position of slit J's near edge, counted up from GetKaku(I, 1, 2) by
        ' adding each distance and then each width. For example, with a start of 0.5, Kankaku =
        ' 0.3 and 0.4, and B = 0.2 and 0.2, BSoutai is 0.8 and then 1.4.
        For I = 0 To GetRNum1() - 1
            Dim xTmp As Double
            xTmp = GetKaku(I, 1, 2)
            For J = 0 To SlitPar(I).N - 1
                xTmp = xTmp + SlitPar(I).Kankaku(J)
                SlitPar(I).BSoutai(J) = xTmp
                xTmp = xTmp + SlitPar(I).B(J)
            Next
        Next I
    End Sub

    ''' <summary>
    ''' Fills every chamber column with one uniform slit layout. Row 1 gets the first distance, the
    ''' first SlitNum width rows (2, 4, …) get SlitHaba, and the SlitNum - 1 gap rows (3, 5, …) get
    ''' SlitKan; the remaining rows are blanked. For example, SlitNum = 3 writes widths to rows 2, 4
    ''' and 6 and gaps to rows 3 and 5, and clears rows 7 to 12.
    ''' </summary>
    Private Sub Set_Grid_SlitNum(ByVal Grid As AEC_GRID, ByVal SlitNum As Integer, ByVal SKKyori As Double, ByVal SlitHaba As Double, ByVal SlitKan As Double)
        '各室のスリット数
        '各室のスリット幅
        '各室のスリット間隔
        Dim I, J As Integer
        ' A count below 1 leaves the grid unchanged; a count above 6 is cut to 6 to match the
        ' grid's 13 rows.
        If SlitNum < 1 Then Exit Sub
        If SlitNum > 6 Then SlitNum = 6
        For I = 0 To GetRNum1() - 1
            Grid.Rows(0).Cells(I).Value = Format(SlitNum, "0")
        Next I
        For I = 0 To GetRNum1() - 1
            Grid.Rows(1).Cells(I).Value = Format(SKKyori, "0.000")
        Next I
        For I = 0 To GetRNum1() - 1
            For J = 0 To 5
                If J <= SlitNum - 1 Then Grid.Rows(2 * J + 2).Cells(I).Value = Format(SlitHaba, "0.000") Else Grid.Rows(2 * J + 2).Cells(I).Value = ""
            Next J
        Next I
        For I = 0 To GetRNum1() - 1
            For J = 0 To 4
                If J <= SlitNum - 2 Then Grid.Rows(2 * J + 3).Cells(I).Value = Format(SlitKan, "0.000") Else Grid.Rows(2 * J + 3).Cells(I).Value = ""
            Next J
        Next I
    End Sub

    ''' <summary>
    ''' Builds the 任意荷重 grid: one row per load EtcK(0) to EtcK(4), with the columns 検討 (○ or
    ''' －), 名称, 重量, X, Y and Z. Its headings are the panels above it and the row numbers beside
    ''' it on the form, so the grid shows none of its own and takes its column widths and row
    ''' height from those panels (as the form is scaled).
    ''' </summary>
    Private Sub Make_Grid_任意荷重(ByVal Grid As AEC_GRID)
        Dim I As Integer
        Dim ColP() As Panel = {Pnl_Dmy0800, Panel組合せ名称, Pnl_Dmy0801, Pnl_Dmy0802, Panel3, Panel4}
        ' The row height is the vertical gap between the two dummy row panels.
        Dim RowH As Integer = Pnl_DmyL0801.Top - Pnl_DmyL0800.Top
        Grid.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 11)
        Grid.Set_GridofRowCount_TxtAll(ColP.Length)
        ' There is one row per EtcK entry, so Set and Get below index EtcK by row.
        Grid.RowCount = EtcK.Length
        Grid.AEC_RowCount = EtcK.Length
        Grid.ColumnHeadersVisible = False
        Grid.RowHeadersVisible = False
        For I = 0 To ColP.Length - 1
            ' 隣り合うパネルは枠線１本を共有する
            Grid.Columns(I).Width = If(I < ColP.Length - 1, ColP(I + 1).Left, ColP(I).Right - 1) - ColP(I).Left
            ' Only columns 2 to 5 (weight and X, Y, Z) get three decimals; columns 0 and 1 hold
            ' text.
            If I >= 2 Then Grid.Set_KetaMoji(I, "#0.000", True)
        Next I
        ' 検討列は入力せず、クリックで[○]⇔[－]を切り替える
        Grid.Columns(0).ReadOnly = True
        Grid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        For I = 0 To Grid.RowCount - 1
            Grid.Rows(I).Height = RowH
        Next I
        ' The column widths add up to the last panel's Right - 1 minus the first panel's Left, so
        ' this client size fits the columns and rows exactly, with no empty margin.
        Grid.ClientSize = New Size(ColP(ColP.Length - 1).Right - 1 - ColP(0).Left, RowH * Grid.RowCount)
        Grid.AEC_LineNoFlag = False
        Grid.StandardTab = True
        Set_Grid_任意荷重(Grid)
    End Sub

    ''' <summary>Shows EtcK in the 任意荷重 grid; a load with Flg = 1 is marked ○.</summary>
    Private Sub Set_Grid_任意荷重(ByVal Grid As AEC_GRID)
        For I As Integer = 0 To Grid.RowCount - 1
            ' Any Flg other than 1 is shown as －.
            Grid.Rows(I).Cells(0).Value = IIf(EtcK(I).Flg = 1, "○", "－")
            Grid.Rows(I).Cells(1).Value = EtcK(I).Name
            Grid.Rows(I).Cells(2).Value = Format(EtcK(I).W, "0.000")
            Grid.Rows(I).Cells(3).Value = Format(EtcK(I).G.X, "0.000")
            Grid.Rows(I).Cells(4).Value = Format(EtcK(I).G.Y, "0.000")
            Grid.Rows(I).Cells(5).Value = Format(EtcK(I).G.Z, "0.000")
        Next I
    End Sub

    ''' <summary>
    ''' Reads the 任意荷重 grid into EtcK. With CKSw set, a load that differs from EtcK is left as
    ''' it was and 1 is returned, as the other checks in GetValue do.
    ''' </summary>
    Private Function Get_Grid_任意荷重(ByVal Grid As AEC_GRID, ByVal CKSw As Integer) As Integer
        Dim Ret As Integer = 0
        For I As Integer = 0 To Grid.RowCount - 1
            Dim K As ETCKajyuPara
            ' Only the exact text ○ gives Flg = 1; －, an empty cell or anything else gives 0.
            K.Flg = IIf(Grid.Rows(I).Cells(0).Value = "○", 1, 0)
            K.Name = Grid.Rows(I).Cells(1).Value & ""
            ' Appending "" turns an empty (Nothing) cell into "" before Val, which then gives 0.
            ' Each number passes through funMarume with 0.001 before it is compared or stored.
            K.W = funMarume(Val(Grid.Rows(I).Cells(2).Value & ""), 0.001, 0)
            K.G.X = funMarume(Val(Grid.Rows(I).Cells(3).Value & ""), 0.001, 0)
            K.G.Y = funMarume(Val(Grid.Rows(I).Cells(4).Value & ""), 0.001, 0)
            K.G.Z = funMarume(Val(Grid.Rows(I).Cells(5).Value & ""), 0.001, 0)
            ' A value counts as unchanged when it is within 0.000001 of EtcK. When CKSw is 0 the
            ' row is always stored; otherwise one differing row is enough to make the result 1.
            If CKSw = 0 OrElse (K.Flg = EtcK(I).Flg AndAlso K.Name = EtcK(I).Name AndAlso Math.Abs(K.W - EtcK(I).W) < 0.000001 _
                    AndAlso Math.Abs(K.G.X - EtcK(I).G.X) < 0.000001 AndAlso Math.Abs(K.G.Y - EtcK(I).G.Y) < 0.000001 AndAlso Math.Abs(K.G.Z - EtcK(I).G.Z) < 0.000001) Then
                EtcK(I) = K
            Else
                Ret = 1
            End If
        Next I
        Return Ret
    End Function

    ' 検討列：[○]⇔[－]をクリックで切り替えます
    Private Sub AeC_GRID任意荷重_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles AeC_GRID任意荷重.CellClick
        ' Row index -1 is the header row. Column 0 is read-only, so clicking is the only way to
        ' change it.
        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            With AeC_GRID任意荷重.Rows(e.RowIndex).Cells(0)
                ' A cell holding anything other than ○, including an empty one, becomes ○.
                .Value = IIf(.Value = "○", "－", "○")
            End With
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If MessageBox.Show("一括指定項目をスリット詳細グリッドに反映させます。よろしいですか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
            ' The text boxes go through Val, so a blank count becomes 0 and Set_Grid_SlitNum
            ' leaves the grid unchanged. Get_Grid_Slit then reads the grid back into SlitPar and
            ' recalculates BSoutai, so the grid and SlitPar agree.
            Set_Grid_SlitNum(AeC_GRIDスリット部, Val(TxtSlitN.Text), Val(TxtSlitKyori.Text), Val(TxtSlitB.Text), Val(TxtSlitKankaku.Text))
            Get_Grid_Slit(AeC_GRIDスリット部)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' 隔壁部スリット詳細　OK で SlitCom_K と SlitPar_K に設定される
        My.Forms.frm隔壁部スリット.ShowDialog()
    End Sub

    ''' <summary>
    ''' The slit grid is rebuilt from SlitPar each time tab 3 is selected; tabs 1 and 2 refresh with
    ''' DispAllHaba.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl2.SelectedIndexChanged
        Select Case TabControl2.SelectedIndex
            Case 1 '異形部
                DispAllHaba()
            Case 2 '傾斜部
                DispAllHaba()
            Case 3 'スリット
                MakeAndSet_Grid_Slit(AeC_GRIDスリット部)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Resets to a new data set. It stops if SaveCheck returns vbCancel, then clears the globals
    ''' with Syokika, shows them with SetValue and returns the view to its starting state.
    ''' </summary>
    Private Sub 新規作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_New.Click, ToolStripButton1.Click
        ' 新規作成をクリック

        'ｽｰﾊﾟｰﾌﾟﾛ
        If SP_MODE <> -1 Then
            If SaveCheck() = vbCancel Then
                Exit Sub
            End If
        End If
        'ｽｰﾊﾟｰﾌﾟﾛ

        Text = My.Application.Info.Title & " Ver." & SystemVer & " - 無題"

        ' The data folder goes back to DATA under BRINERIA_PATH, so the next file dialog does not
        ' start in the last file's folder.
        BRINERIA_DATA_PATH = BRINERIA_PATH & "\DATA"
        Syokika()
        Call SetValue()

        TabControl1.Top = ToolStrip2.Bottom
        TabControl1.Left = 0
        TabControl1.Height = StatusStrip1.Top - ToolStrip2.Bottom
        TabControl1.Width = Me.Width - 2

        TabControl1.Visible = True
        TabControl2.Visible = False
        TabControl3.Visible = False
        TabControl4.Visible = False
        TabControl5.Visible = False
        TabControl6.Visible = False

        OptIkeibu1.Checked = True    '一般部
        設計条件ToolStripMenuItem.Checked = True

        ToolStripButton8.Checked = False
        ToolStripButton9.Checked = True
        ToolStripButton10.Checked = False
        ToolStripButton11.Checked = False
        ToolStripButton12.Checked = False
        ToolStripButton13.Checked = False

        ToolStripStatusLabel1.Text = ""

        Label104.Text = "X" & "参考値"
        Label105.Text = "Y" & "参考値"
        Label106.Text = "Z" & "参考値"

        Call ResultSyokia()

        Call 設計条件ClickAction()

        Dim CBR As Integer
        ' Clears DFlg in entries 0 to 63 of Path_FB and Path_SB and sets both counts to 0, so no
        ' path from the earlier data set stays; Open does the same.
        For CBR = 0 To 63
            Path_FB(CBR).DFlg = 0
            Path_SB(CBR).DFlg = 0
        Next CBR
        Path_FBCnt = 0
        Path_SBCnt = 0

    End Sub

    Private Sub MenuItem_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Open.Click, ToolStripButton2.Click, MenuItem_RecentFile01.Click, MenuItem_RecentFile02.Click, MenuItem_RecentFile03.Click, MenuItem_RecentFile04.Click, MenuItem_RecentFile05.Click
        'ｽｰﾊﾟｰﾌﾟﾛ
        If SP_MODE <> -1 Then
            If SaveCheck() = vbCancel Then
                Exit Sub
            End If
        End If
        'ｽｰﾊﾟｰﾌﾟﾛ

        ' A recent-file item holds its file in its text and opens it without the dialog.
        If File_Open(IIf(Array.IndexOf(RecentFile, sender) >= 0, 1, 0), sender.Text) = 0 Then

            ' The view is reset only when File_Open returns 0. Any other result leaves the form as
            ' it was. Unlike 新規作成, this path also calls DispAllHaba.
            TabControl1.Top = ToolStrip2.Bottom
            TabControl1.Left = 0
            TabControl1.Height = StatusStrip1.Top - ToolStrip2.Bottom
            TabControl1.Width = Me.Width - 2

            TabControl1.Visible = True
            TabControl2.Visible = False
            TabControl3.Visible = False
            TabControl4.Visible = False
            TabControl5.Visible = False
            TabControl6.Visible = False

            ToolStripButton8.Checked = False
            ToolStripButton9.Checked = True
            ToolStripButton10.Checked = False
            ToolStripButton11.Checked = False
            ToolStripButton12.Checked = False
            ToolStripButton13.Checked = False

            OptIkeibu1.Checked = True    '一般部
            Call DispAllHaba()

            Label104.Text = "X" & "参考値"
            Label105.Text = "Y" & "参考値"
            Label106.Text = "Z" & "参考値"

            Call ResultSyokia()

            Call 設計条件ClickAction()

            Dim CBR As Integer
            For CBR = 0 To 63
                Path_FB(CBR).DFlg = 0
                Path_SB(CBR).DFlg = 0
            Next CBR
            Path_FBCnt = 0
            Path_SBCnt = 0

        End If

    End Sub

    ''' <summary>
    ''' Saving is left entirely to File_Save; there is no SaveCheck here.
    ''' </summary>
    Private Sub 上書き保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Save.Click, ToolStripButton3.Click
        ' 上書き保存をクリック
        Call File_Save()
    End Sub

    Private Sub MenuItem_SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_SaveAs.Click

        Call File_SaveAs()

    End Sub

    Private Sub MenuItem_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_End.Click
        ' システムの終了　保存の確認は FormClosing で行う
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies every global input value into its control and finally rebuilds the slit grid. Nothing
    ''' is read back here, so the controls show whatever the globals hold when it is called.
    ''' </summary>
    Public Sub SetValue()

        ' A KType outside 0 to 4 leaves all five type options as they were.
        Select Case KType
            Case 0  'Ｌ型
                OptKtype1.Checked = True

            Case 1  'Ｚ1型
                OptKtype2.Checked = True

            Case 2  'Ｚ2型
                OptKtype3.Checked = True

            Case 3  'トレミー型
                OptKtype4.Checked = True

            Case 4  '標準
                OptKtype5.Checked = True

        End Select

        TxtNameUmi.Text = TitleUR(0)  '海側
        TxtNameRiku.Text = TitleUR(1)  '陸側

        ' MaruSw 0 selects OptMaru4, 1 selects OptMaru5, and any other value selects OptMaruNo.
        If MaruSw = 0 Then  'ケーソン幅まるめる
            OptMaru4.Checked = True
        ElseIf MaruSw = 1 Then
            OptMaru5.Checked = True
        Else
            OptMaruNo.Checked = True
        End If

        TxtTanTKon.Text = Format(Tan.Tekkon, "0.00")
        TxtTanMat.Text = Format(Tan.Mat, "0.00")
        TxtTanSWater.Text = Format(Tan.SeaWater, "0.00")

        ' RNum1 and RNumA are counts starting at 1, so a value of 1 selects the first item; a
        ' value of 0 or below would give a negative index.
        ComboRN1.SelectedIndex = RNum1 - 1

        Dim I As Integer

        ComboRNA.SelectedIndex = RNumA - 1 '最大区間の室数

        TxtKH.Text = Format(KTakasa, "0.000")
        TxtYH.Text = Format(YTakasa, "0.000")

        Txt3.Text = Format(UFu.Haba, "0.000")
        Txt4.Text = Format(UFu.Sen, "0.000")
        Txt5.Text = Format(UFu.Tuke, "0.000")
        Txt6.Text = Format(UFu.Hanti, "0.000")

        Txt7.Text = Format(RFu.Haba, "0.000")
        Txt8.Text = Format(RFu.Sen, "0.000")
        Txt9.Text = Format(RFu.Tuke, "0.000")
        Txt10.Text = Format(RFu.Hanti, "0.000")

        Set_Grid_任意荷重(AeC_GRID任意荷重)

        ' Only KyuSyuSw = 0 leaves the box unchecked; any other value checks it.
        If KyuSyuSw = 0 Then '吸出し有り
            ChkKyuSyuSw.Checked = False
        Else
            ChkKyuSyuSw.Checked = True
        End If

        TxtKyuSyuValue.Text = Format(KyuSyuValue, "0.000")

        If KaisuiBSw = 0 Then           '海水面出力
            ChkKaisuiBSw.Checked = False
        Else
            ChkKaisuiBSw.Checked = True
        End If

        '＊＊＊＊＊＊＊芯々間隔指定
        ReDim DammyTxt(8)
        ' DammyTxt is refilled three times with different text-box rows; only slots 0 to 7 are
        ' used each time, and each pass overwrites the references from the one before.
        DammyTxt(0) = TxtRSzA1
        DammyTxt(1) = TxtRSzA2
        DammyTxt(2) = TxtRSzA3
        DammyTxt(3) = TxtRSzA4
        DammyTxt(4) = TxtRSzA5
        DammyTxt(5) = TxtRSzA6
        DammyTxt(6) = TxtRSzA7
        DammyTxt(7) = TxtRSzA8
        For I = 0 To 7
            DammyTxt(I).Text = Format(RSzA(I), "0.000")
        Next I

        DammyTxt(0) = TxtRSz11   '陸側Ｘに入る値は
        DammyTxt(1) = TxtRSz12
        DammyTxt(2) = TxtRSz13
        DammyTxt(3) = TxtRSz14
        DammyTxt(4) = TxtRSz15
        DammyTxt(5) = TxtRSz16
        DammyTxt(6) = TxtRSz17
        DammyTxt(7) = TxtRSz18

        For I = 0 To 7
            DammyTxt(I).Text = Format(RSz1(I), "0.000")
        Next I

        DammyTxt(0) = TxtRSz1Y1
        DammyTxt(1) = TxtRSz1Y2
        DammyTxt(2) = TxtRSz1Y3
        DammyTxt(3) = TxtRSz1Y4
        DammyTxt(4) = TxtRSz1Y5
        DammyTxt(5) = TxtRSz1Y6
        DammyTxt(6) = TxtRSz1Y7
        DammyTxt(7) = TxtRSz1Y8

        For I = 0 To 7
            DammyTxt(I).Text = Format(RSz1Y(I), "0.000")
        Next I

        '＊＊＊＊＊＊＊芯々間隔指定
        TxtMae.Text = Format(Atu.Mae, "0.000")
        TxtKou.Text = Format(Atu.Kou, "0.000")
        TxtKouY.Text = Format(Atu.KouY, "0.000")
        TxtSokuIkei.Text = Format(Atu.SokuIkei, "0.000")
        TxtSokuHyou.Text = Format(Atu.SokuHyou, "0.000")
        TxtKakuCok.Text = Format(Atu.KakuCok, "0.000")
        TxtKakuHei.Text = Format(Atu.KakuHei, "0.000")
        TxtKakuY.Text = Format(Atu.KakuY, "0.000")
        TxtHanti.Text = Format(Atu.Hanti, "0.000")
        TxtTei.Text = Format(Atu.Tei, "0.000")
        TxtMat.Text = Format(Atu.Mat, "0.000")

        TxtKeisyaSoku.Text = Format(Keisya.Atu, "0.000")
        TxtKeisyaDo.Text = Format(Keisya.θ, "0.000")
        TxtKeisyaEnchoku.Text = Format(Keisya.VMae, "0.000")
        TxtKeisyaSizumi.Text = Format(Keisya.VK1, "0.000")

        ' GCLimit is the only value shown with four decimals.
        TxtGCLimit.Text = Format(GCLimit, "0.0000")
        TxtKangenLimit.Text = Format(KangenLimit, "0.000")
        TxtSuetukeLimit.Text = Format(SuetukeLimit, "0.000")
        TxtSuetukeSuisin.Text = Format(SuetukeSuisin, "0.000")
        TxtCalPitch.Text = Format(CalPitch, "0.000")

        ' These combo boxes get their text directly, so a pitch that is not in the list still
        ' shows.
        cmbFBPitch.Text = Format(FBPitch, "0.000")
        cmbSBPitch.Text = Format(SBPitch, "0.000")

        If Ikei.Iti = 0 Then '異形部タテ
            OptIkei0.Checked = True
        Else                  '異形部ヨコ
            OptIkei1.Checked = True
        End If

        Txtθ.Text = Format(Ikei.θ, "0.000")
        TxtL1.Text = Format(Ikei.L1, "0.000")
        TxtL2.Text = Format(Ikei.L2, "0.000")
        TxtSlitH.Text = Format(SlitCom.H, "0.000")
        TxtSlitKatan.Text = Format(SlitCom.Katan, "0.000")
        TxtSlitN.Text = Format(SlitCom.N, "0")
        ' These three boxes feed Button1, which copies them into every chamber of the slit grid
        ' through Set_Grid_SlitNum.
        TxtSlitKyori.Text = Format(SlitCom.Kankaku(0), "0.000")
        TxtSlitB.Text = Format(SlitCom.B(0), "0.000")
        TxtSlitKankaku.Text = Format(SlitCom.Kankaku(1), "0.000")

        txtSisuibanW.Text = Format(Sisuiban.W, "0.000")
        txtSisuibanGX.Text = Format(Sisuiban.G.X, "0.000")
        txtSisuibanGY.Text = Format(Sisuiban.G.Y, "0.000")
        txtSisuibanGZ.Text = Format(Sisuiban.G.Z, "0.000")

        TxtFBBalTan.Text = Format(FB.BalTan, "0.00")
        TxtFBUmeTan.Text = Format(FB.UmeTan, "0.00")

        TxtSBBalTan.Text = Format(SB.BalTan, "0.00")
        ' Only OsaFlgMain = 1 checks the box.
        If SB.OsaFlgMain = 1 Then

            ChkOsaeSw.Checked = True
        Else
            ChkOsaeSw.Checked = False
        End If
        TxtSBOsaeAtu.Text = Format(SB.OsaAtu, "0.000")
        TxtSBOsaeTan.Text = Format(SB.OsaTan, "0.00")

        TxtBLimit.Text = Format(BLimit, "0.000")

        ' The slit grid is rebuilt last, from the current SlitPar.
        MakeAndSet_Grid_Slit(AeC_GRIDスリット部)
    End Sub

End Class
