' Dialog for editing partition slits. The text boxes hold bulk values loaded from and saved to
' SlitCom_K, and the 13-row detail grid is built from and read back into SlitPar_K. On load the
' boxes are filled first, then the grid is built. The bulk-apply button copies the box values into
' the grid without storing anything. Save stores the boxes, converts the grid into SlitPar_K with
' cumulative slit positions, and closes. Focusing a box shows an illustration, and leaving a box
' normalises its number format.
Option Explicit On

Imports System.Windows.Forms
Public Class frm隔壁部スリット
    Private Sub frm隔壁部スリット_Load(sender As Object, e As EventArgs) Handles Me.Load
        TxtSlitH.Text = Format(SlitCom_K.H, "0.000")
        TxtSlitKatan.Text = Format(SlitCom_K.Katan, "0.000")
        TxtSlitC.Text = Format(SlitCom_K.C, "0.000")

        TxtSlitN.Text = Format(SlitCom_K.N, "0")

        ' Kankaku(0) is the distance A to the first slit, Kankaku(1) is the common spacing B
        ' between slits, and B(0) is the common slit width.
        TxtSlitKyori.Text = Format(SlitCom_K.Kankaku(0), "0.000")
        TxtSlitB.Text = Format(SlitCom_K.B(0), "0.000")
        TxtSlitKankaku.Text = Format(SlitCom_K.Kankaku(1), "0.000")

        Call MakeAndSet_Grid_隔壁部Slit(GardeNia_GRID隔壁部スリット)
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        SlitCom_K.H = funMarume(Val(TxtSlitH.Text), 0.001, 0)
        SlitCom_K.Katan = funMarume(Val(TxtSlitKatan.Text), 0.001, 0)
        SlitCom_K.C = funMarume(Val(TxtSlitC.Text), 0.001, 0)

        SlitCom_K.N = (TxtSlitN.Text)
        SlitCom_K.Kankaku(0) = funMarume(Val(TxtSlitKyori.Text), 0.001, 0)
        SlitCom_K.B(0) = funMarume(Val(TxtSlitB.Text), 0.001, 0)
        SlitCom_K.Kankaku(1) = funMarume(Val(TxtSlitKankaku.Text), 0.001, 0)

        ' The grid is read after the bulk boxes are stored, so SlitPar_K comes from the grid rows
        ' and not from the bulk values.
        Call Get_Grid_Slit(GardeNia_GRID隔壁部スリット)

        Me.Close()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Confirmation is asked because the copy overwrites any per-slit values typed into the
        ' grid.
        If MessageBox.Show("一括指定項目をスリット詳細グリッドに反映させます。よろしいですか？", "確認",
               MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then

            ' Val returns a Double, which is implicitly converted to the Integer SlitNum
            ' parameter.
            Call Set_Grid_SlitNum(GardeNia_GRID隔壁部スリット, Val(TxtSlitN.Text), Val(TxtSlitKyori.Text), Val(TxtSlitB.Text), Val(TxtSlitKankaku.Text))
        End If
    End Sub

    Private Sub Set_Grid_SlitNum(ByVal Grid As AEC_GRID, ByVal SlitNum As Integer, ByVal SKKyori As Double, ByVal SlitHaba As Double, ByVal SlitKan As Double)
        Dim i As Integer

        ' A count of zero or less leaves the grid untouched. Counts above 6 are clamped because
        ' the grid has only six width rows.
        If SlitNum < 1 Then Exit Sub
        If SlitNum > 6 Then SlitNum = 6

        With Grid
            '1行目
            .Rows.Item(0).Cells(0).Value = Format(SlitNum, "0")
            '2行目
            .Rows.Item(1).Cells(0).Value = Format(SKKyori, "0.000")
            '3行目～（スリット幅）
            For i = 0 To 5
                ' Widths sit in even rows 2 to 12. For SlitNum = 3, rows 2, 4 and 6 get the width
                ' and rows 8, 10 and 12 are blanked.
                If i <= SlitNum - 1 Then
                    .Rows.Item(2 * i + 2).Cells(0).Value = Format(SlitHaba, "0.000")
                Else
                    .Rows.Item(2 * i + 2).Cells(0).Value = ""
                End If
            Next
            '4行目～（スリット間距離Ｂ）
            For i = 0 To 4
                ' There is one gap fewer than slits. For SlitNum = 3 only rows 3 and 5 get the
                ' spacing B, and rows 7, 9 and 11 are cleared.
                If i <= SlitNum - 2 Then
                    .Rows.Item(2 * i + 3).Cells(0).Value = Format(SlitKan, "0.000")
                Else
                    .Rows.Item(2 * i + 3).Cells(0).Value = ""
                End If
            Next
        End With

    End Sub

    Private Sub MakeAndSet_Grid_隔壁部Slit(ByVal Grid As AEC_GRID)

        Grid.DefaultCellStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 11)

        '室数の１列を作成する
        Grid.Set_GridofRowCount_TxtAll(1)

        '13行にする
        Grid.RowCount = 13
        ' The control's own row count is set alongside the standard RowCount.
        Grid.AEC_RowCount = 13

        Grid.RowHeadersWidth = 240
        Grid.Columns(0).HeaderText = "隔室部"

        Dim r As Integer
        '行の高さ
        For r = 0 To 12
            Grid.Rows(r).Height = 23
        Next r

        '列幅
        Grid.Columns(0).Width = 60

        ' The width is the header plus the single column plus a 5-pixel margin, so no horizontal
        ' scrolling is needed.
        Grid.Width = Grid.RowHeadersWidth + Grid.Columns(0).Width + 5

        '高さを設定
        Grid.Height = Grid.ColumnHeadersHeight + Grid.Rows(0).Height * 13 + 5

        Grid.TopLeftHeaderCell.Value = "スリット詳細"

        '行見出し設定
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

        '桁数設定
        For c As Integer = 0 To Grid.ColumnCount - 1
            ' The second call passes 0 with an integer pattern, matching row 0, which holds the
            ' slit count.
            Grid.Set_KetaMoji(c, "#0.000", True)
            Grid.Set_KetaMoji(c, 0, "#0", True)
        Next

        ' Slit r occupies two rows: its leading gap Kankaku(r) in row 2r+1 and its width B(r) in
        ' row 2r+2. Gap 0 is distance A.
        If SlitPar_K.N > 0 Then
            Grid.Rows.Item(0).Cells(0).Value = Format(SlitPar_K.N, "0")
            For r = 0 To SlitPar_K.N - 1
                Grid.Rows.Item(r * 2 + 1).Cells(0).Value = Format(SlitPar_K.Kankaku(r), "0.000")
                Grid.Rows.Item(r * 2 + 2).Cells(0).Value = Format(SlitPar_K.B(r), "0.000")
            Next
        End If

        Grid.StandardTab = True

        ' Making the first cell current and then unselecting it opens the grid without a
        ' highlighted cell.
        Grid.CurrentCell = Grid(0, 0)
        Grid.CurrentCell.Selected = False
        Grid.CurrentRow.Selected = False

    End Sub

    Public Sub Get_Grid_Slit(ByVal Grid As AEC_GRID)
        Dim i As Integer
        Dim S As Double

        ' An empty count cell gives 0 through Val, so both loops are skipped.
        SlitPar_K.N = Val(Grid.Rows.Item(0).Cells(0).Value)

        ' Array entries at index N and above are not reset and keep their earlier values.
        For i = 0 To SlitPar_K.N - 1
            SlitPar_K.Kankaku(i) = Val(Grid.Rows.Item(i * 2 + 1).Cells(0).Value)
            SlitPar_K.B(i) = Val(Grid.Rows.Item(i * 2 + 2).Cells(0).Value)
        Next

        ' BSoutai(j) is the running start position of slit j, starting from Atu.Mae. With Mae 0.5,
        ' A 1.0, width 0.3 and B 0.8, BSoutai(0) = 1.5 and BSoutai(1) = 1.5 + 0.3 + 0.8 = 2.6.
        S = Atu.Mae
        For j = 0 To SlitPar_K.N - 1

            S = S + SlitPar_K.Kankaku(j)
            SlitPar_K.BSoutai(j) = S
            S = S + SlitPar_K.B(j)

        Next j

    End Sub

    Private Sub TxtSlitH_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtSlitH.GotFocus
        ' Each box shows its own explanatory picture from the Material folder under BRINERIA_PATH
        ' while it has focus.
        Me.PictureBox9.ImageLocation = BRINERIA_PATH + "/Material/Mスリット幅縦.png"
        Me.PictureBox9.Load()
    End Sub

    Private Sub TxtSlitKatan_GotFocus(sender As Object, e As EventArgs) Handles TxtSlitKatan.GotFocus
        Me.PictureBox9.ImageLocation = BRINERIA_PATH + "/Material/Mスリット下端位置.png"
        Me.PictureBox9.Load()
    End Sub
    Private Sub TxtSlitC_GotFocus(sender As Object, e As EventArgs) Handles TxtSlitC.GotFocus
        Me.PictureBox9.ImageLocation = BRINERIA_PATH + "/Material/M隔壁スリット幅C.png"
        Me.PictureBox9.Load()
    End Sub

    Private Sub TxtSlitKyori_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtSlitKyori.GotFocus
        Me.PictureBox9.ImageLocation = BRINERIA_PATH + "/Material/M隔壁スリット間隔A.png"
        Me.PictureBox9.Load()
    End Sub
    Private Sub TxtSlitB_GotFocus(sender As Object, e As EventArgs) Handles TxtSlitB.GotFocus
        Me.PictureBox9.ImageLocation = BRINERIA_PATH + "/Material/M隔壁スリット幅横.png"
        Me.PictureBox9.Load()
    End Sub

    Private Sub TxtSlitKankaku_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtSlitKankaku.GotFocus
        Me.PictureBox9.ImageLocation = BRINERIA_PATH + "/Material/M隔壁スリット間隔B.png"
        Me.PictureBox9.Load()
    End Sub


    Private Sub TxtSlitH_LostFocus(sender As Object, e As EventArgs) Handles TxtSlitC.LostFocus, TxtSlitKankaku.LostFocus, TxtSlitKyori.LostFocus, TxtSlitB.LostFocus, TxtSlitH.LostFocus, TxtSlitKatan.LostFocus

        ' The picture location is reset when any of these boxes loses focus. TxtSlitN has no
        ' picture and is not in this list.
        Me.PictureBox9.ImageLocation = Nothing

    End Sub

    Private Sub TxtSlitH_Leave(sender As Object, e As EventArgs) Handles TxtSlitN.Leave, TxtSlitH.Leave, TxtSlitKatan.Leave, TxtSlitC.Leave _
      , TxtSlitKyori.Leave, TxtSlitB.Leave, TxtSlitKankaku.Leave
        Dim txt As TextBox
        txt = sender

        ' The slit count is shown as a whole number and distances with three decimals. Non-numeric
        ' text becomes 0 or 0.000 through Val.
        If txt.Name = TxtSlitN.Name Then
            txt.Text = Format(Val(txt.Text), "0")
        Else
            txt.Text = Format(Val(txt.Text), "0.000")
        End If
    End Sub

End Class
