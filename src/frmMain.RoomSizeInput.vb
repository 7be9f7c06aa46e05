' Draws a scaled grid of caisson rooms in PictureBox6 and keeps the surrounding size-entry
' controls in step with the chosen caisson shape and room counts. The GotFocus handlers of the
' room-size text boxes record the focused box's index in FocusA, Focus1 or FocusY and call
' Invalidate. The Paint handler then reads those fields and GetKtype/GetIkeiIti to decide which
' cell gets a yellow dimension arrow and how rows are numbered. The shape and count handlers
' enable or disable inputs, tab pages and helper pictures before requesting the same redraw. The
' remaining handlers only put a hint in the status bar or swap a helper image while a field has
' focus.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'その他室内寸法
    Private Sub PictureBox6_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PictureBox6.Paint
        Dim ax As Double = PictureBox6.Width
        Dim ay As Double = PictureBox6.Height
        ' Twenty percent of each side is held back as margin before the cells are sized.
        Dim rax As Double = ax * 0.2
        Dim ray As Double = ay * 0.2
        Dim sCol As Integer = GetRNumA()
        Dim sLine As Integer = GetRNum1()
        Dim x0 As Double, y0 As Double
        Dim gx As Integer, gy As Integer, g As Integer
        Dim i As Integer, j As Integer
        Dim SName(7) As String, LName(7) As String
        SName(0) = "A"
        SName(1) = "B"
        SName(2) = "C"
        SName(3) = "D"
        SName(4) = "E"
        SName(5) = "F"
        SName(6) = "G"
        SName(7) = "H"
        LName(0) = "1"
        LName(1) = "2"
        LName(2) = "3"
        LName(3) = "4"
        LName(4) = "5"
        LName(5) = "6"
        LName(6) = "7"
        LName(7) = "8"

        '座標決定
        gx = (ax - rax) / sCol
        gy = (ay - ray) / sLine
        If gx < gy Then
            g = gx
        Else
            g = gy
        End If
        ' Centres the grid. With the numbers above, x0 = 200 - 107*3/2 = 39.5 and y0 = 150 - 107 =
        ' 43.
        x0 = ax / 2 - g * sCol / 2
        y0 = ay / 2 - g * sLine / 2
        Dim pw As New Pen(Color.White)
        pw.DashStyle = Drawing2D.DashStyle.Solid

        ' A single cell gets a frame on its exact bounds. Larger grids get a frame padded by 0.05g
        ' on every side, so it sits clear of the inset cell outlines.
        If sLine = 1 And sCol = 1 Then
            e.Graphics.DrawRectangle(pw, x0, y0, g * sCol, g * sLine)
        Else
            e.Graphics.DrawRectangle(pw, x0 - 0.05 * g, y0 - 0.05 * g, g * sCol + 0.1 * g, g * sLine + 0.1 * g)
        End If
        For j = 0 To sLine - 1
            For i = 0 To sCol - 1
                Dim x As Double, y As Double
                x = x0 + g * i
                y = y0 + g * j

                ' The pen is shared across cells and a previous cell may have left it yellow or
                ' dotted, so colour and style are reset first.
                pw.Color = Color.White
                pw.DashStyle = Drawing2D.DashStyle.Solid
                ' Each cell outline is inset 0.05g from the cell bounds, with 0.05g diagonal cuts
                ' at the four corners.
                e.Graphics.DrawLine(pw, x + 0.1 * g, y + 0.05 * g, x + 0.05 * g, y + 0.1 * g) '左上のナナメ
                e.Graphics.DrawLine(pw, x + 0.05 * g, y + 0.1 * g, x + 0.05 * g, y + 0.9 * g) '左辺
                e.Graphics.DrawLine(pw, x + 0.05 * g, y + 0.9 * g, x + 0.1 * g, y + 0.95 * g) '左下のナナメ
                e.Graphics.DrawLine(pw, x + 0.1 * g, y + 0.95 * g, x + 0.9 * g, y + 0.95 * g) '下辺
                e.Graphics.DrawLine(pw, x + 0.9 * g, y + 0.95 * g, x + 0.95 * g, y + 0.9 * g) '右下のナナメ
                e.Graphics.DrawLine(pw, x + 0.95 * g, y + 0.9 * g, x + 0.95 * g, y + 0.1 * g) '右辺
                e.Graphics.DrawLine(pw, x + 0.95 * g, y + 0.1 * g, x + 0.9 * g, y + 0.05 * g) '右上のナナメ
                e.Graphics.DrawLine(pw, x + 0.9 * g, y + 0.05 * g, x + 0.1 * g, y + 0.05 * g) '上辺

                ' FocusA holds the index of the focused TxtRSzA box, or -1, which matches no
                ' column. It marks the whole column with a horizontal double arrow at 0.75g.
                If FocusA = i Then
                    pw.Color = Color.Yellow
                    e.Graphics.DrawLine(pw, x + 0.05 * g, y + 0.75 * g, x + 0.08 * g, y + 0.78 * g) '左矢印
                    e.Graphics.DrawLine(pw, x + 0.05 * g, y + 0.75 * g, x + 0.08 * g, y + 0.72 * g) '左矢印
                    e.Graphics.DrawLine(pw, x + 0.05 * g, y + 0.75 * g, x + 0.95 * g, y + 0.75 * g) '辺
                    e.Graphics.DrawLine(pw, x + 0.95 * g, y + 0.75 * g, x + 0.92 * g, y + 0.78 * g) '右矢印
                    e.Graphics.DrawLine(pw, x + 0.95 * g, y + 0.75 * g, x + 0.92 * g, y + 0.72 * g) '右矢印
                End If

                ' The row arrow is drawn across every column of the matching row. Focus1 = sLine -
                ' j - 1 maps text box index 0 to the bottom row, the same order the row labels use
                ' further down.
                If GetKtype() = 0 Or GetKtype() = 2 Or (GetKtype() = 3 And GetIkeiIti() = 0) Then
                    If Focus1 = sLine - j - 1 Then
                        pw.Color = Color.Yellow
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.72 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.78 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.75 * g, y + 0.05 * g) '辺
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.72 * g, y + 0.92 * g) '下矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.78 * g, y + 0.92 * g) '下矢印
                    End If
                ElseIf GetKtype() = 3 And GetIkeiIti() = 1 Then
                    If Focus1 = j Then
                        pw.Color = Color.Yellow
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.72 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.78 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.75 * g, y + 0.05 * g) '辺
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.72 * g, y + 0.92 * g) '下矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.78 * g, y + 0.92 * g) '下矢印
                    End If
                ElseIf GetKtype() = 1 Or GetKtype() = 4 And GetIkeiIti() = 0 Then
                    If Focus1 = sLine - j - 1 And i <> 0 Then
                        pw.Color = Color.Yellow
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.72 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.78 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.75 * g, y + 0.05 * g) '辺
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.72 * g, y + 0.92 * g) '下矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.78 * g, y + 0.92 * g) '下矢印
                    End If
                    If FocusY = sLine - j - 1 And i = 0 Then
                        pw.Color = Color.Yellow
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.72 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.78 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.75 * g, y + 0.05 * g) '辺
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.72 * g, y + 0.92 * g) '下矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.78 * g, y + 0.92 * g) '下矢印
                    End If
                ElseIf GetKtype() = 1 Or GetKtype() = 4 And GetIkeiIti() = 1 Then
                    If Focus1 = j And i <> 0 Then
                        pw.Color = Color.Yellow
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.72 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.78 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.75 * g, y + 0.05 * g) '辺
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.72 * g, y + 0.92 * g) '下矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.78 * g, y + 0.92 * g) '下矢印
                    End If
                    If FocusY = j And i = 0 Then
                        pw.Color = Color.Yellow
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.72 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.05 * g, x + 0.78 * g, y + 0.08 * g) '上矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.75 * g, y + 0.05 * g) '辺
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.72 * g, y + 0.92 * g) '下矢印
                        e.Graphics.DrawLine(pw, x + 0.75 * g, y + 0.95 * g, x + 0.78 * g, y + 0.92 * g) '下矢印
                    End If
                End If
                ' Dotted lines at 0.1g and 0.9g trace a second, smaller square inside each cell
                ' outline.
                pw.Color = Color.White
                pw.DashStyle = Drawing2D.DashStyle.Dot
                e.Graphics.DrawLine(pw, x + 0.1 * g, y + 0.05 * g, x + 0.1 * g, y + 0.95 * g) '辺
                e.Graphics.DrawLine(pw, x + 0.05 * g, y + 0.9 * g, x + 0.95 * g, y + 0.9 * g) '辺
                e.Graphics.DrawLine(pw, x + 0.9 * g, y + 0.95 * g, x + 0.9 * g, y + 0.05 * g) '辺
                e.Graphics.DrawLine(pw, x + 0.95 * g, y + 0.1 * g, x + 0.05 * g, y + 0.1 * g) '辺

                Dim FontSize As Integer = 11
                Dim fnt As New Font("ＭＳ ゴシック", FontSize)
                Dim strBack As String = ""
                ' The default label counts rows from the bottom: with sLine = 3 the top row (j =
                ' 0) reads "3" and the bottom row reads "1".
                strBack = SName(i) & LName(sLine - j - 1)
                ' For Ktype 3 and above with IkeiIti 1, numbering runs from the top instead, so
                ' the top row reads "1".
                If GetKtype() >= 3 And GetIkeiIti() = 1 Then
                    strBack = SName(i) & LName(j)
                End If
                ' Centring on both axes places the label at the cell midpoint (x + 0.5g, y +
                ' 0.5g).
                Dim sf As New StringFormat()
                sf.Alignment = StringAlignment.Center       '水平位置　左,中央,右
                sf.LineAlignment = StringAlignment.Center   '垂直位置  上,中央,下
                e.Graphics.DrawString(strBack, fnt, Brushes.Magenta, x + 0.5 * g, y + 0.5 * g, sf)
                ' The font and format are created and disposed inside the loop, so nothing leaks
                ' between cells.
                sf.Dispose()
                fnt.Dispose()
            Next
        Next

        ' Label visibility follows the same Ktype/IkeiIti split as the numbering. LblX2/LblY2 pair
        ' with the flipped layout and LblX1/LblY1 with the default one; Label94 appears only for
        ' Ktype 3 and above in the default layout.
        If GetKtype() >= 3 And GetIkeiIti() = 1 Then
            Label102.Visible = True
            LblX1.Visible = False
            LblY1.Visible = False
            LblX2.Visible = True
            LblY2.Visible = True
            Label94.Visible = False
        ElseIf GetKtype() >= 3 Then
            Label102.Visible = False
            LblX1.Visible = True
            LblY1.Visible = True
            LblX2.Visible = False
            LblY2.Visible = False
            Label94.Visible = True
        Else
            Label102.Visible = False
            LblX1.Visible = True
            LblY1.Visible = True
            LblX2.Visible = False
            LblY2.Visible = False
            Label94.Visible = False
        End If

        '後始末
        pw.Dispose()
    End Sub


    'ケーソン形状選択
    Private Sub OptKtype1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptKtype1.CheckedChanged, OptKtype2.CheckedChanged, OptKtype3.CheckedChanged, OptKtype4.CheckedChanged, OptKtype5.CheckedChanged
        Dim Opt As RadioButton = sender
        ' Every shape-dependent input and tab page is first disabled. Each branch then re-enables
        ' only what its shape uses, so switching shapes cannot leave another shape's fields
        ' active.
        GrpR1Y.Enabled = False
        TxtYH.Enabled = False
        TxtKouY.Enabled = False
        TxtKakuY.Enabled = False
        TxtSokuIkei.Enabled = False
        If Opt.Name = OptKtype4.Name Or Opt.Name = OptKtype5.Name Then
            GroupBox11.Enabled = True
        Else
            GroupBox11.Enabled = False
        End If
        ' Tab pages 2, 3 and 4 are addressed by position, so reordering TabControl2's pages
        ' changes which inputs each shape unlocks.
        TabControl2.TabPages(2).Enabled = False
        TabControl2.TabPages(3).Enabled = False
        TabControl2.TabPages(4).Enabled = False
        ' Each shape shows its own picture, loaded from the Material folder under BRINERIA_PATH.
        If Opt.Name = OptKtype1.Name Then
            PictureBox7.ImageLocation = BRINERIA_PATH & "/Material/Ｍケーソン形状0.PNG"
        ElseIf Opt.Name = OptKtype2.Name Then
            PictureBox7.ImageLocation = BRINERIA_PATH & "/Material/Ｍケーソン形状1.PNG"

            GrpR1Y.Enabled = True
            TxtYH.Enabled = True
            TxtKouY.Enabled = True
            TxtKakuY.Enabled = True

            TabControl2.TabPages(3).Enabled = True
        ElseIf Opt.Name = OptKtype3.Name Then
            PictureBox7.ImageLocation = BRINERIA_PATH & "/Material/Ｍケーソン形状2.PNG"

            TabControl2.TabPages(4).Enabled = True
        ElseIf Opt.Name = OptKtype4.Name Then
            PictureBox7.ImageLocation = BRINERIA_PATH & "/Material/Ｍケーソン形状3.PNG"
            TxtSokuIkei.Enabled = True
            TabControl2.TabPages(2).Enabled = True
        ElseIf Opt.Name = OptKtype5.Name Then
            PictureBox7.ImageLocation = BRINERIA_PATH & "/Material/Ｍケーソン形状4.PNG"

            GrpR1Y.Enabled = True
            TxtYH.Enabled = True
            TxtKouY.Enabled = True
            TxtKakuY.Enabled = True
            TxtSokuIkei.Enabled = True
            TabControl2.TabPages(2).Enabled = True
            TabControl2.TabPages(3).Enabled = True
        End If
        ' Load reads the file from ImageLocation immediately rather than waiting for the control
        ' to load it later.
        PictureBox7.Load()

        '再描画
        PictureBox6.Invalidate()
    End Sub
    ''' <summary>
    ''' Whichever shape button gains focus, the same hint is shown in the status bar.
    ''' </summary>
    Private Sub OptKtype1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptKtype1.GotFocus, OptKtype2.GotFocus, OptKtype3.GotFocus, OptKtype4.GotFocus, OptKtype5.GotFocus
        Dim Opt As RadioButton = sender
        If Opt.Name = OptKtype1.Name Then
        ElseIf Opt.Name = OptKtype2.Name Then
        ElseIf Opt.Name = OptKtype3.Name Then
        ElseIf Opt.Name = OptKtype4.Name Then
        ElseIf Opt.Name = OptKtype5.Name Then
        End If

        ToolStripStatusLabel1.Text = "ケーソン形状を決定します"
    End Sub

    '室内寸法
    Private Sub ComboRNA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboRNA.SelectedIndexChanged, ComboRN1.SelectedIndexChanged
        ' Clearing all three focus indexes removes any arrow that might point at a row or column
        ' that no longer exists after the count changes.
        FocusA = -1
        Focus1 = -1
        FocusY = -1

        Dim Cmb As ComboBox = sender

        ' The first N of the eight boxes in a set stay enabled, where N is the selected count.
        ' With GetRNumA() = 3, boxes 0 to 2 are enabled and 3 to 7 are disabled; a count of 0
        ' disables all eight.
        If Cmb.Name = ComboRNA.Name Then
            ReDim DammyTxt(8)
            DammyTxt(0) = TxtRSzA1
            DammyTxt(1) = TxtRSzA2
            DammyTxt(2) = TxtRSzA3
            DammyTxt(3) = TxtRSzA4
            DammyTxt(4) = TxtRSzA5
            DammyTxt(5) = TxtRSzA6
            DammyTxt(6) = TxtRSzA7
            DammyTxt(7) = TxtRSzA8
            For i As Integer = 0 To 7
                If i <= GetRNumA() - 1 Then
                    DammyTxt(i).Enabled = True
                Else
                    DammyTxt(i).Enabled = False
                End If
            Next
        ElseIf Cmb.Name = ComboRN1.Name Then
            ReDim DammyTxt(8)
            DammyTxt(0) = TxtRSz11
            DammyTxt(1) = TxtRSz12
            DammyTxt(2) = TxtRSz13
            DammyTxt(3) = TxtRSz14
            DammyTxt(4) = TxtRSz15
            DammyTxt(5) = TxtRSz16
            DammyTxt(6) = TxtRSz17
            DammyTxt(7) = TxtRSz18
            For i As Integer = 0 To 7
                If i <= GetRNum1() - 1 Then
                    DammyTxt(i).Enabled = True
                Else
                    DammyTxt(i).Enabled = False
                End If
            Next

            ' DammyTxt is re-dimensioned and refilled so the same enable loop can be reused for
            ' the second set.
            ReDim DammyTxt(8)
            DammyTxt(0) = TxtRSz1Y1
            DammyTxt(1) = TxtRSz1Y2
            DammyTxt(2) = TxtRSz1Y3
            DammyTxt(3) = TxtRSz1Y4
            DammyTxt(4) = TxtRSz1Y5
            DammyTxt(5) = TxtRSz1Y6
            DammyTxt(6) = TxtRSz1Y7
            DammyTxt(7) = TxtRSz1Y8
            For i As Integer = 0 To 7
                If i <= GetRNum1() - 1 Then
                    DammyTxt(i).Enabled = True
                Else
                    DammyTxt(i).Enabled = False
                End If
            Next

        End If

        ' The grid is redrawn with the new dimensions before the width display is refreshed.
        PictureBox6.Invalidate()

        '設計タブ幅更新
        DispAllHaba()
    End Sub
    ''' <summary>
    ''' Switching IkeiIti changes row numbering, arrow placement and label visibility, so only a
    ''' redraw is needed.
    ''' </summary>
    Private Sub OptIkei0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptIkei0.CheckedChanged, OptIkei1.CheckedChanged
        PictureBox6.Invalidate()
    End Sub
    ''' <summary>
    ''' Sets FocusA to the 0-based index of the focused box. The Paint handler compares it with
    ''' column numbers, so box A1 highlights column A.
    ''' </summary>
    Private Sub TxtRSzA1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRSzA1.GotFocus, TxtRSzA2.GotFocus, TxtRSzA3.GotFocus, TxtRSzA4.GotFocus, TxtRSzA5.GotFocus, TxtRSzA6.GotFocus, TxtRSzA7.GotFocus, TxtRSzA8.GotFocus
        Dim Txt As TextBox = sender
        ' Resetting all three indexes first ensures only one arrow is shown at a time.
        FocusA = -1
        Focus1 = -1
        FocusY = -1

        If Txt.Name = TxtRSzA1.Name Then
            FocusA = 0
        ElseIf Txt.Name = TxtRSzA2.Name Then
            FocusA = 1
        ElseIf Txt.Name = TxtRSzA3.Name Then
            FocusA = 2
        ElseIf Txt.Name = TxtRSzA4.Name Then
            FocusA = 3
        ElseIf Txt.Name = TxtRSzA5.Name Then
            FocusA = 4
        ElseIf Txt.Name = TxtRSzA6.Name Then
            FocusA = 5
        ElseIf Txt.Name = TxtRSzA7.Name Then
            FocusA = 6
        ElseIf Txt.Name = TxtRSzA8.Name Then
            FocusA = 7
        End If
        PictureBox6.Invalidate()

        ToolStripStatusLabel1.Text = "法線直角方向室の内のり寸法を設定します"
    End Sub
    ''' <summary>
    ''' Sets Focus1 to the 0-based index of the focused box. Paint then maps index 0 to the bottom
    ''' or top row, depending on shape and IkeiIti.
    ''' </summary>
    Private Sub TxtRSz11_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRSz11.GotFocus, TxtRSz12.GotFocus, TxtRSz13.GotFocus, TxtRSz14.GotFocus, TxtRSz15.GotFocus, TxtRSz16.GotFocus, TxtRSz17.GotFocus, TxtRSz18.GotFocus
        Dim Txt As TextBox = sender
        FocusA = -1
        Focus1 = -1
        FocusY = -1

        If Txt.Name = TxtRSz11.Name Then
            Focus1 = 0
        ElseIf Txt.Name = TxtRSz12.Name Then
            Focus1 = 1
        ElseIf Txt.Name = TxtRSz13.Name Then
            Focus1 = 2
        ElseIf Txt.Name = TxtRSz14.Name Then
            Focus1 = 3
        ElseIf Txt.Name = TxtRSz15.Name Then
            Focus1 = 4
        ElseIf Txt.Name = TxtRSz16.Name Then
            Focus1 = 5
        ElseIf Txt.Name = TxtRSz17.Name Then
            Focus1 = 6
        ElseIf Txt.Name = TxtRSz18.Name Then
            Focus1 = 7
        End If
        PictureBox6.Invalidate()

        ToolStripStatusLabel1.Text = "法線平行方向室の内のり寸法を設定します"
    End Sub
    ''' <summary>
    ''' Sets FocusY, which Paint uses only for column 0 in the shapes whose arrow logic splits
    ''' column 0 from the others.
    ''' </summary>
    Private Sub TxtRSz1Y1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRSz1Y1.GotFocus, TxtRSz1Y2.GotFocus, TxtRSz1Y3.GotFocus, TxtRSz1Y4.GotFocus, TxtRSz1Y5.GotFocus, TxtRSz1Y6.GotFocus, TxtRSz1Y7.GotFocus, TxtRSz1Y8.GotFocus
        Dim Txt As TextBox = sender

        FocusA = -1
        Focus1 = -1
        FocusY = -1

        If Txt.Name = TxtRSz1Y1.Name Then
            FocusY = 0
        ElseIf Txt.Name = TxtRSz1Y2.Name Then
            FocusY = 1
        ElseIf Txt.Name = TxtRSz1Y3.Name Then
            FocusY = 2
        ElseIf Txt.Name = TxtRSz1Y4.Name Then
            FocusY = 3
        ElseIf Txt.Name = TxtRSz1Y5.Name Then
            FocusY = 4
        ElseIf Txt.Name = TxtRSz1Y6.Name Then
            FocusY = 5
        ElseIf Txt.Name = TxtRSz1Y7.Name Then
            FocusY = 6
        ElseIf Txt.Name = TxtRSz1Y8.Name Then
            FocusY = 7
        End If
        PictureBox6.Invalidate()

        ToolStripStatusLabel1.Text = "法線平行方向室－遊水部の内のり寸法を設定します"
    End Sub
    '傾斜部
    Private Sub TxtKeisyaSoku_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKeisyaSoku.GotFocus
        PictureBox8.ImageLocation = BRINERIA_PATH & "/Material/M傾斜傾斜壁.png"
        PictureBox8.Load()

        ToolStripStatusLabel1.Text = "傾斜部壁厚を入力します"
    End Sub

    Private Sub TxtKeisyaDo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKeisyaDo.GotFocus
        PictureBox8.ImageLocation = BRINERIA_PATH & "/Material/M傾斜角.png"
        PictureBox8.Load()

        ToolStripStatusLabel1.Text = "傾斜角(度)を入力します"
    End Sub

    Private Sub TxtKeisyaEnchoku_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKeisyaEnchoku.GotFocus
        PictureBox8.ImageLocation = BRINERIA_PATH & "/Material/M傾斜鉛直長.png"
        PictureBox8.Load()

        ToolStripStatusLabel1.Text = "傾斜部鉛直長さ(m)を入力します"
    End Sub

    Private Sub TxtKeisyaSizumi_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKeisyaSizumi.GotFocus
        PictureBox8.ImageLocation = BRINERIA_PATH & "/Material/M傾斜第一しずみ.png"
        PictureBox8.Load()

        ToolStripStatusLabel1.Text = "第一隔壁しずみ(m)を入力します"
    End Sub

    ''' <summary>
    ''' Shared by all four sloped-part inputs, so leaving any of them drops the picture path set by
    ''' the matching GotFocus handler.
    ''' </summary>
    Private Sub TxtKeisyaSoku_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKeisyaSoku.LostFocus, TxtKeisyaDo.LostFocus, TxtKeisyaEnchoku.LostFocus, TxtKeisyaSizumi.LostFocus
        PictureBox8.ImageLocation = Nothing
    End Sub

    '寸法(1)
    Private Sub TxtKH_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKH.GotFocus
        ToolStripStatusLabel1.Text = "ケーソン高さ(m)を入力します"
    End Sub
    ''' <summary>
    ''' Txt3 and Txt7 share one hint, as do the pairs in the next three handlers; each pair gets the
    ''' same footing message.
    ''' </summary>
    Private Sub Txt3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt3.GotFocus, Txt7.GotFocus
        ToolStripStatusLabel1.Text = "フーチング幅(m)を入力します"
    End Sub
    Private Sub Txt4_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt4.GotFocus, Txt8.GotFocus
        ToolStripStatusLabel1.Text = "フーチング先端高(m)を入力します"
    End Sub
    Private Sub Txt5_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt5.GotFocus, Txt9.GotFocus
        ToolStripStatusLabel1.Text = "フーチング付根高(m)を入力します"
    End Sub
    Private Sub Txt6_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt6.GotFocus, Txt10.GotFocus
        ToolStripStatusLabel1.Text = "フーチングハンチ(m)を入力します"
    End Sub
    Private Sub TxtMae_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMae.GotFocus
        ToolStripStatusLabel1.Text = "前壁の厚さ(m)を入力します"
    End Sub
    Private Sub TxtKou_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKou.GotFocus
        ToolStripStatusLabel1.Text = "後壁の厚さ(m)を入力します"
    End Sub
    Private Sub TxtSokuIkei_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSokuIkei.GotFocus
        ToolStripStatusLabel1.Text = "側壁－異形部の厚さ(m)を入力します"
    End Sub
    Private Sub TxtKakuCok_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKakuCok.GotFocus
        ToolStripStatusLabel1.Text = "法直隔壁の厚さ(m)を入力します"
    End Sub
    Private Sub TxtKakuHei_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKakuHei.GotFocus
        ToolStripStatusLabel1.Text = "法平隔壁の厚さ(m)を入力します"
    End Sub
    Private Sub TxtHanti_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHanti.GotFocus
        ToolStripStatusLabel1.Text = "ハンチ(m)を入力します"
    End Sub
    Private Sub TxtTei_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTei.GotFocus
        ToolStripStatusLabel1.Text = "底版の厚さ(m)を入力します"
    End Sub
    Private Sub TxtMat_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMat.GotFocus
        ToolStripStatusLabel1.Text = "摩擦増大マットの厚さ(m)を入力します"
    End Sub

    ''' <summary>
    ''' Both name fields share a single hint.
    ''' </summary>
    Private Sub TxtNameUmi_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNameUmi.GotFocus, TxtNameRiku.GotFocus
        ToolStripStatusLabel1.Text = "名称を設定します"
    End Sub
    ''' <summary>
    ''' Seven unit-weight inputs share this one handler and message.
    ''' </summary>
    Private Sub TxtTanTKon_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTanTKon.GotFocus, TxtTanSWater.GotFocus, TxtTanMat.GotFocus, TxtFBUmeTan.GotFocus, TxtFBBalTan.GotFocus, TxtSBOsaeTan.GotFocus, TxtSBBalTan.GotFocus
        ToolStripStatusLabel1.Text = "単位体積重量を設定します"
    End Sub
    ''' <summary>
    ''' Both rounding option buttons show the same hint.
    ''' </summary>
    Private Sub OptMaru4_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptMaru4.GotFocus, OptMaru5.GotFocus
        ToolStripStatusLabel1.Text = "丸めの方法を選択します"
    End Sub
    Private Sub TxtSBOsaeAtu_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSBOsaeAtu.GotFocus
        ToolStripStatusLabel1.Text = "バラストを押さえる部材厚を設定します"
    End Sub
    ''' <summary>
    ''' Like the other GotFocus handlers here, this only updates the status bar text and changes no
    ''' stored value.
    ''' </summary>
    Private Sub TxtBLimit_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBLimit.GotFocus
        ToolStripStatusLabel1.Text = "バラスト限界値を設定します"
    End Sub

End Class
