' Drives the main form's input hints and its switching among six full-size tab views. Focus
' handlers put a hint in the status bar and, for slit sizes, load an illustration; the three shape
' options pick which of θ, L1 and L2 GetIkeiValue computes from the other two. Each view handler,
' shared by a menu item and a toolbar button, resizes its tab control, hides the others, calls
' GetValue for the view being left, then marks its own menu item and button. The menu items'
' Checked flags record the active view, and DataFlg, Disp_mode and Mouse_sw are state shared with
' the rest of the form.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Checked state of these menu items, like that of the other view items, marks which view
    ''' is on screen; the view handlers below read it to learn which view is being left.
    ''' </summary>
    Friend WithEvents 寸法ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 模式図ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Shows the illustration for the slit input box that has focus; the slit GotFocus handlers
    ''' load it and the shared LostFocus handler clears it.
    ''' </summary>
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Together with OptIkeibu1, these options choose which of θ, L1 and L2 is locked and computed;
    ''' see the CheckedChanged handlers and GetIkeiValue.
    ''' </summary>
    Friend WithEvents OptIkeibu3 As System.Windows.Forms.RadioButton
    Friend WithEvents OptIkeibu2 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Like the other hint handlers in this class, it only writes to the status bar; no handler
    ''' here clears the text when focus leaves.
    ''' </summary>
    Private Sub TxtSlitN_GotFocus(sender As Object, e As EventArgs) Handles TxtSlitN.GotFocus
        ToolStripStatusLabel1.Text = "スリット数を入力します"
    End Sub

    Private Sub TxtSlitH_GotFocus(sender As Object, e As EventArgs) Handles TxtSlitH.GotFocus
        ' Load() reads the file right away, on the UI thread. A missing file under
        ' BRINERIA_PATH\Material raises its error in this handler.
        PictureBox9.ImageLocation = BRINERIA_PATH & "/Material/Mスリット幅縦.png"
        PictureBox9.Load()
        ToolStripStatusLabel1.Text = "スリット長さを入力します"
    End Sub

    ''' <summary>
    ''' Same load-then-hint pattern as the slit length handler, with the image for the lower-end
    ''' position.
    ''' </summary>
    Private Sub TxtSlitKatan_GotFocus(sender As Object, e As EventArgs) Handles TxtSlitKatan.GotFocus
        PictureBox9.ImageLocation = BRINERIA_PATH & "/Material/Mスリット下端位置.png"
        PictureBox9.Load()
        ToolStripStatusLabel1.Text = "スリット下端位置を入力します"
    End Sub

    Private Sub TxtSlitKyori_GotFocus(sender As Object, e As EventArgs) Handles TxtSlitKyori.GotFocus
        PictureBox9.ImageLocation = BRINERIA_PATH & "/Material/Mスリット間隔A.png"
        PictureBox9.Load()
        ToolStripStatusLabel1.Text = "スリット間距離Ａを入力します"
    End Sub

    Private Sub TxtSlitB_GotFocus(sender As Object, e As EventArgs) Handles TxtSlitB.GotFocus
        PictureBox9.ImageLocation = BRINERIA_PATH & "/Material/Mスリット幅横.png"
        PictureBox9.Load()
        ToolStripStatusLabel1.Text = "スリット幅を入力します"
    End Sub

    Private Sub TxtSlitKankaku_GotFocus(sender As Object, e As EventArgs) Handles TxtSlitKankaku.GotFocus
        PictureBox9.ImageLocation = BRINERIA_PATH & "/Material/Mスリット間隔B.png"
        PictureBox9.Load()
        ToolStripStatusLabel1.Text = "スリット間距離Ｂを入力します"
    End Sub

    ''' <summary>
    ''' One handler for five slit boxes. Emptying ImageLocation drops the illustration loaded on
    ''' focus, so the picture is blank between fields; TxtSlitN is not in the list because its
    ''' GotFocus loads no image.
    ''' </summary>
    Private Sub TxtSlitH_LostFocus(sender As Object, e As EventArgs) Handles TxtSlitKatan.LostFocus, TxtSlitH.LostFocus, TxtSlitKankaku.LostFocus, TxtSlitB.LostFocus, TxtSlitKyori.LostFocus
        PictureBox9.ImageLocation = Nothing
    End Sub

    ''' <summary>
    ''' The hints from here on are for limits and calculation settings; none of them touches the
    ''' picture.
    ''' </summary>
    Private Sub TxtGCLimit_GotFocus(sender As Object, e As EventArgs) Handles TxtGCLimit.GotFocus
        ToolStripStatusLabel1.Text = "G(重心)とC(浮心)の平面的なずれの判定に使用する許容値を入力します"
    End Sub

    Private Sub TxtKangenLimit_GotFocus(sender As Object, e As EventArgs) Handles TxtKangenLimit.GotFocus
        ToolStripStatusLabel1.Text = "乾舷高の許容値を入力します"
    End Sub

    Private Sub TxtSuetukeLimit_GotFocus(sender As Object, e As EventArgs) Handles TxtSuetukeLimit.GotFocus
        ToolStripStatusLabel1.Text = "据付高余裕高の許容値を入力します"
    End Sub

    Private Sub TxtSuetukeSuisin_GotFocus(sender As Object, e As EventArgs) Handles TxtSuetukeSuisin.GotFocus
        ToolStripStatusLabel1.Text = "据付時マウント水深を入力します"
    End Sub

    Private Sub TxtCalPitch_GotFocus(sender As Object, e As EventArgs) Handles TxtCalPitch.GotFocus
        ToolStripStatusLabel1.Text = "バラスト厚の計算ピッチ、単位を入力します"
    End Sub

    Private Sub Txtθ_GotFocus(sender As Object, e As EventArgs) Handles Txtθ.GotFocus
        ToolStripStatusLabel1.Text = "切り取り角θ(度)を入力します"
    End Sub

    Private Sub TxtL1_GotFocus(sender As Object, e As EventArgs) Handles TxtL1.GotFocus
        ToolStripStatusLabel1.Text = "海側/港外側堤体幅L1(m)を入力します"
    End Sub

    Private Sub TxtL2_GotFocus(sender As Object, e As EventArgs) Handles TxtL2.GotFocus
        ToolStripStatusLabel1.Text = "陸側/港内側堤体幅L2(m)を入力します"
    End Sub

    ''' <summary>
    ''' The checked option disables its box, and GetIkeiValue treats the disabled box as the output:
    ''' here θ is computed from L1 and L2.
    ''' </summary>
    Private Sub OptIkeibu1_CheckedChanged(sender As Object, e As EventArgs) Handles OptIkeibu1.CheckedChanged
        If OptIkeibu1.Checked = True Then
            Txtθ.Enabled = False
        Else
            Txtθ.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checked disables L1, so GetIkeiValue computes L1 from θ and L2.
    ''' </summary>
    Private Sub OptIkeibu2_CheckedChanged(sender As Object, e As EventArgs) Handles OptIkeibu2.CheckedChanged
        If OptIkeibu2.Checked = True Then
            TxtL1.Enabled = False
        Else
            TxtL1.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Checked disables L2, so GetIkeiValue computes L2 from θ and L1.
    ''' </summary>
    Private Sub OptIkeibu3_CheckedChanged(sender As Object, e As EventArgs) Handles OptIkeibu3.CheckedChanged
        If OptIkeibu3.Checked = True Then
            TxtL2.Enabled = False
        Else
            TxtL2.Enabled = True

        End If
    End Sub
    '計算データのUpdate
    Private Sub Txtθ_TextChanged(sender As Object, e As EventArgs) Handles Txtθ.TextChanged, TxtL2.TextChanged, TxtL1.TextChanged
        ' Any edit to θ, L1 or L2 recomputes the locked value. Writing that value into the
        ' disabled box raises its TextChanged as well, so GetIkeiValue runs again with its own
        ' output among the inputs.
        GetIkeiValue()

    End Sub

    ''' <summary>
    ''' Reads the three inputs, clamps them, and writes KakuL1L2's result into whichever of the
    ''' three boxes is disabled; modes 1, 2 and 3 make θ, L1 and L2 the unknown. No return value is
    ''' set, so callers rely only on the text box it updates.
    ''' </summary>
    Function GetIkeiValue()

        Dim Syaei As Double
        Dim L1 As Double
        Dim L2 As Double
        Dim H1 As Double

        ' Val parses the leading number and gives 0 for text that does not start with one, e.g.
        ' "12.5m" gives 12.5 and "abc" gives 0. θ is then held to 0..180, so "200" becomes 180 and
        ' "-5" becomes 0.
        Syaei = Val(Txtθ.Text)
        If Syaei < 0.0# Then
            Syaei = 0.0#
        ElseIf Syaei > 180.0# Then
            Syaei = 180.0#
        End If

        ' The widths have only a lower bound; a negative entry counts as 0 and there is no upper
        ' limit.
        L1 = Val(TxtL1.Text)
        If L1 < 0.0# Then
            L1 = 0.0#
        End If

        L2 = Val(TxtL2.Text)
        If L2 < 0.0# Then
            L2 = 0.0#
        End If
        ' H1 comes from GetH(0) rather than from a box handled here, and it is fetched anew on
        ' every edit.
        H1 = GetH(0)

        '射影面積,重心計算モード、L1L2Mode
        If Txtθ.Enabled = False Then
            ' With MaruSw at 0 or above the result is shown with three decimals, e.g. 12.34567
            ' becomes "12.346"; below 0 the Double goes in unformatted through implicit
            ' conversion.
            If MaruSw >= 0 Then
                Txtθ.Text = Format(KakuL1L2(Syaei, L1, L2, H1, 1), "0.000")
            Else
                Txtθ.Text = KakuL1L2(Syaei, L1, L2, H1, 1)
            End If
        ElseIf TxtL1.Enabled = False Then
            'L1を計算
            If MaruSw >= 0 Then
                TxtL1.Text = Format(KakuL1L2(Syaei, L1, L2, H1, 2), "0.000")
            Else
                TxtL1.Text = KakuL1L2(Syaei, L1, L2, H1, 2)
            End If
        ElseIf TxtL2.Enabled = False Then
            If MaruSw >= 0 Then
                TxtL2.Text = Format(KakuL1L2(Syaei, L1, L2, H1, 3), "0.000")
            Else
                TxtL2.Text = KakuL1L2(Syaei, L1, L2, H1, 3)
            End If
        End If
    End Function
    'シーソウ要素の入力
    Private Sub txtSisuibanW_GotFocus(sender As Object, e As EventArgs) Handles txtSisuibanW.GotFocus
        ToolStripStatusLabel1.Text = "止水板重量を入力します"
    End Sub

    ''' <summary>
    ''' Shared by the three centre-of-gravity coordinate boxes, so all three show the same hint.
    ''' </summary>
    Private Sub txtSisuibanGX_GotFocus(sender As Object, e As EventArgs) Handles txtSisuibanGZ.GotFocus, txtSisuibanGY.GotFocus, txtSisuibanGX.GotFocus
        ToolStripStatusLabel1.Text = "止水板の重心位置を入力します"
    End Sub
    ''' <summary>
    ''' The menu item and toolbar button 9 both land here; the work sits in a public method so other
    ''' code can switch to this view too.
    ''' </summary>
    Private Sub 設計条件ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click, 設計条件ToolStripMenuItem.Click
        設計条件ClickAction()
    End Sub
    ''' <summary>
    ''' Switches to the design-conditions view. The steps run in a fixed order: layout, hide the
    ''' other views, fetch data from the view being left, mark this view, then reset the drawing
    ''' modes.
    ''' </summary>
    Public Sub 設計条件ClickAction()
        '設計条件押しボタン
        TabControl1.Top = ToolStrip2.Bottom
        TabControl1.Left = 0
        ' Fills the space between the toolbar and the status bar, so the height follows where
        ' those two strips are at the moment of the click.
        TabControl1.Height = StatusStrip1.Top - ToolStrip2.Bottom
        TabControl1.Width = Me.Width - 15
        TabControl1.Visible = True
        ' All five other tab controls are hidden whatever was showing, so only one view is visible
        ' at a time.
        TabControl2.Visible = False
        TabControl3.Visible = False
        TabControl4.Visible = False
        TabControl5.Visible = False
        TabControl6.Visible = False


        '各種データの取得（重複を避けるため)
        If 寸法ToolStripMenuItem.Checked = True Then
            ' GetValue(1) is called only while DataFlg is 0 and its result is stored in DataFlg,
            ' so once it returns nonzero it is not called again; GetValue(0) runs on every switch
            ' away from a checked view.
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            寸法ToolStripMenuItem.Checked = False

        End If

        If 模式図ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            模式図ToolStripMenuItem.Checked = False

        End If


        If 初期バラストToolStripMenuItem.Checked = True Then

            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            初期バラストToolStripMenuItem.Checked = False
        End If

        If バラスト計算ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            バラスト計算ToolStripMenuItem.Checked = False
        End If


        If 結果図ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            結果図ToolStripMenuItem.Checked = False
        End If
        ' Re-clicking the active view fetches nothing: none of the other items is checked, and
        ' this item is already checked.
        If 設計条件ToolStripMenuItem.Checked = False Then
            設計条件ToolStripMenuItem.Checked = True
        End If


        ToolStripStatusLabel1.Text = "各種設計条件を設定します"

        ' Button 9 is this view's toolbar button; the others are cleared so the toolbar matches
        ' the menu.
        ToolStripButton8.Checked = False
        ToolStripButton9.Checked = True
        ToolStripButton10.Checked = False
        ToolStripButton11.Checked = False
        ToolStripButton12.Checked = False
        ToolStripButton13.Checked = False
        '各種図面表示モード
        Disp_mode = -1
        Mouse_sw = -1
    End Sub

    ''' <summary>
    ''' Shows the dimensions view with the same sequence as 設計条件ClickAction, using TabControl2, its
    ''' own menu item and toolbar button 10.
    ''' </summary>
    Private Sub 寸法ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripButton10.Click, 寸法ToolStripMenuItem.Click
        TabControl2.Top = ToolStrip2.Bottom
        TabControl2.Left = 0
        TabControl2.Height = StatusStrip1.Top - ToolStrip2.Bottom
        TabControl2.Width = Me.Width - 2
        TabControl1.Visible = False
        TabControl2.Visible = True
        TabControl3.Visible = False
        TabControl4.Visible = False
        TabControl5.Visible = False
        TabControl6.Visible = False


        '各種データの取得（重複を避けるため)
        If 設計条件ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            設計条件ToolStripMenuItem.Checked = False

        End If

        If 模式図ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            模式図ToolStripMenuItem.Checked = False

        End If


        If 初期バラストToolStripMenuItem.Checked = True Then

            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            初期バラストToolStripMenuItem.Checked = False
        End If

        If バラスト計算ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            バラスト計算ToolStripMenuItem.Checked = False
        End If

        If バラスト計算ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            バラスト計算ToolStripMenuItem.Checked = False
        End If


        If 結果図ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            結果図ToolStripMenuItem.Checked = False
        End If
        If 寸法ToolStripMenuItem.Checked = False Then
            寸法ToolStripMenuItem.Checked = True
        End If


        ToolStripStatusLabel1.Text = "各種寸法を設定します"

        ToolStripButton8.Checked = False
        ToolStripButton9.Checked = False
        ToolStripButton10.Checked = True
        ToolStripButton11.Checked = False
        ToolStripButton12.Checked = False
        ToolStripButton13.Checked = False

        '各種図面表示モード
        Disp_mode = -1
        Mouse_sw = -1
    End Sub

    ''' <summary>
    ''' Shows the schematic view. Unlike the input views, it draws the selected tab's diagram first,
    ''' before collecting data from the view being left.
    ''' </summary>
    Private Sub 模式図GToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click, 模式図ToolStripMenuItem.Click
        TabControl3.Top = ToolStrip2.Bottom
        TabControl3.Left = 0
        TabControl3.Height = StatusStrip1.Top - ToolStrip2.Bottom
        TabControl3.Width = Me.Width - 2
        TabControl1.Visible = False
        TabControl2.Visible = False
        TabControl3.Visible = True
        TabControl4.Visible = False
        TabControl5.Visible = False
        TabControl6.Visible = False

        ' Draw_Moshiki gets the tab index as it stands, e.g. 0 for the first tab, whereas the
        ' results view passes the index plus 20.
        Draw_Moshiki(TabControl3.SelectedIndex)

        '各種データの取得（重複を避けるため)
        If 設計条件ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            設計条件ToolStripMenuItem.Checked = False

        End If

        If 寸法ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            寸法ToolStripMenuItem.Checked = False

        End If


        If 初期バラストToolStripMenuItem.Checked = True Then

            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            初期バラストToolStripMenuItem.Checked = False
        End If

        If バラスト計算ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            バラスト計算ToolStripMenuItem.Checked = False
        End If


        If 結果図ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            結果図ToolStripMenuItem.Checked = False
        End If
        If 模式図ToolStripMenuItem.Checked = False Then
            模式図ToolStripMenuItem.Checked = True
        End If


        ToolStripStatusLabel1.Text = "模式図を表示します"

        ' Button 8 belongs to this view, matching the Handles clause of this method.
        ToolStripButton8.Checked = True
        ToolStripButton9.Checked = False
        ToolStripButton10.Checked = False
        ToolStripButton11.Checked = False
        ToolStripButton12.Checked = False
        ToolStripButton13.Checked = False

        '各種図面表示モード
        Disp_mode = -1
        Mouse_sw = -1
    End Sub


    ''' <summary>
    ''' Shows the initial ballast view in TabControl5. Besides the common switching steps, it
    ''' recalculates and redraws its picture when it becomes active.
    ''' </summary>
    Private Sub 初期バラストToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripButton12.Click, 初期バラストToolStripMenuItem.Click
        TabControl5.Top = ToolStrip2.Bottom
        TabControl5.Left = 0
        TabControl5.Height = StatusStrip1.Top - ToolStrip2.Bottom
        TabControl5.Width = Me.Width - 2
        TabControl1.Visible = False
        TabControl2.Visible = False
        TabControl3.Visible = False
        TabControl4.Visible = False
        TabControl5.Visible = True
        TabControl6.Visible = False


        '各種データの取得（重複を避けるため)
        If 設計条件ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            設計条件ToolStripMenuItem.Checked = False

        End If

        If 寸法ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            寸法ToolStripMenuItem.Checked = False

        End If

        If 模式図ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            模式図ToolStripMenuItem.Checked = False

        End If


        If バラスト計算ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            バラスト計算ToolStripMenuItem.Checked = False
        End If


        If 結果図ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            結果図ToolStripMenuItem.Checked = False
        End If
        ' This block runs only when the view was not already active, so re-clicking does not
        ' recalculate. It comes after the GetValue calls above, so CalAntei(-1) runs once the data
        ' of the view being left has been fetched.
        If 初期バラストToolStripMenuItem.Checked = False Then
            初期バラストToolStripMenuItem.Checked = True
            CalAntei(-1)
            '各種図面表示モード
            Disp_mode = -1
            Mouse_sw = -1
            ' The modes are reset before AllDisp_zxyset(10) and the repaint, and again at the end
            ' of the method for the case where this block is skipped.
            AllDisp_zxyset(10)
            ' The fill button is hidden first, so any type other than 3 or 4 leaves it hidden.
            BtnFill.Visible = False
            '初期バラスト配置直接入力モーどだったら
            If GetKtype = 3 Or GetKtype = 4 Then
                BtnFill.Visible = True
            End If
            ' Invalidate queues a repaint of the ballast picture; it is drawn on the next paint,
            ' not here.
            PictureBox初期バラスト.Invalidate()
        End If



        ToolStripStatusLabel1.Text = "初期バラストを設定します"

        ToolStripButton8.Checked = False
        ToolStripButton9.Checked = False
        ToolStripButton10.Checked = False
        ToolStripButton11.Checked = False
        ToolStripButton12.Checked = True
        ToolStripButton13.Checked = False

        '各種図面表示モード
        Disp_mode = -1
        Mouse_sw = -1
    End Sub

    ''' <summary>
    ''' Shows the adjustment ballast view in TabControl4. When it was not already active it
    ''' recalculates, sets up the display and repaints, in the same order as the initial ballast
    ''' view.
    ''' </summary>
    Private Sub バラスト計算ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripButton11.Click, バラスト計算ToolStripMenuItem.Click
        TabControl4.Top = ToolStrip2.Bottom
        TabControl4.Left = 0
        TabControl4.Height = StatusStrip1.Top - ToolStrip2.Bottom
        TabControl4.Width = Me.Width - 2
        TabControl1.Visible = False
        TabControl2.Visible = False
        TabControl3.Visible = False
        TabControl4.Visible = True
        TabControl5.Visible = False
        TabControl6.Visible = False

        '各種データの取得（重複を避けるため)
        If 設計条件ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            設計条件ToolStripMenuItem.Checked = False

        End If

        If 寸法ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            寸法ToolStripMenuItem.Checked = False

        End If

        If 模式図ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            模式図ToolStripMenuItem.Checked = False

        End If

        If 初期バラストToolStripMenuItem.Checked = True Then

            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            初期バラストToolStripMenuItem.Checked = False
        End If

        If 結果図ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            結果図ToolStripMenuItem.Checked = False
        End If

        If バラスト計算ToolStripMenuItem.Checked = False Then
            バラスト計算ToolStripMenuItem.Checked = True
            CalAntei(-1)
            '各種図面表示モード
            Disp_mode = -1
            Mouse_sw = -1
            ' Passes 11 for this view, where the initial ballast view passes 10.
            AllDisp_zxyset(11)
            PictureBox調整バラスト.Invalidate()
        End If


        ToolStripStatusLabel1.Text = "調整バラストを設定します"

        ToolStripButton8.Checked = False
        ToolStripButton9.Checked = False
        ToolStripButton10.Checked = False
        ToolStripButton11.Checked = True
        ToolStripButton12.Checked = False
        ToolStripButton13.Checked = False

        '各種図面表示モード
        Disp_mode = -1
        Mouse_sw = -1
    End Sub

    ''' <summary>
    ''' Shows the stability results view. Like the schematic view, it draws before collecting data
    ''' from the view being left, passing the selected tab index plus 20, e.g. the second tab gives
    ''' 21.
    ''' </summary>
    Private Sub 結果図ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripButton13.Click, 結果図ToolStripMenuItem.Click
        TabControl6.Top = ToolStrip2.Bottom
        TabControl6.Left = 0
        TabControl6.Height = StatusStrip1.Top - ToolStrip2.Bottom
        TabControl6.Width = Me.Width - 2
        TabControl1.Visible = False
        TabControl2.Visible = False
        TabControl3.Visible = False
        TabControl4.Visible = False
        TabControl5.Visible = False
        TabControl6.Visible = True


        '各種データの取得（重複を避けるため)
        Draw_Moshiki(TabControl6.SelectedIndex + 20)

        If 設計条件ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            設計条件ToolStripMenuItem.Checked = False

        End If

        If 寸法ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            寸法ToolStripMenuItem.Checked = False

        End If

        If 模式図ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            模式図ToolStripMenuItem.Checked = False

        End If

        If 初期バラストToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            初期バラストToolStripMenuItem.Checked = False
        End If


        If バラスト計算ToolStripMenuItem.Checked = True Then
            If DataFlg = 0 Then
                DataFlg = GetValue(1)
            End If
            GetValue(0)
            バラスト計算ToolStripMenuItem.Checked = False
        End If

        If 結果図ToolStripMenuItem.Checked = False Then
            結果図ToolStripMenuItem.Checked = True
        End If


        ToolStripStatusLabel1.Text = "安定検討結果図を表示します"

        ToolStripButton8.Checked = False
        ToolStripButton9.Checked = False
        ToolStripButton10.Checked = False
        ToolStripButton11.Checked = False
        ToolStripButton12.Checked = False
        ToolStripButton13.Checked = True

        '各種図面表示モード
        Disp_mode = -1
        Mouse_sw = -1
    End Sub

    ''' <summary>
    ''' The CheckedChanged handlers are empty, so setting Checked in the view handlers above
    ''' triggers no further work.
    ''' </summary>
    Private Sub 設計条件aToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs) Handles ToolStripButton9.CheckedChanged, 設計条件ToolStripMenuItem.CheckedChanged

    End Sub

    Private Sub 寸法ToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs) Handles ToolStripButton10.CheckedChanged, 寸法ToolStripMenuItem.CheckedChanged
    End Sub

    Private Sub 模式図GToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs) Handles ToolStripButton8.CheckedChanged, 模式図ToolStripMenuItem.CheckedChanged
    End Sub

    Private Sub 初期バラストToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs) Handles ToolStripButton12.CheckedChanged, 初期バラストToolStripMenuItem.CheckedChanged
    End Sub

    Private Sub バラスト計算ToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs) Handles ToolStripButton11.CheckedChanged, バラスト計算ToolStripMenuItem.CheckedChanged
    End Sub

    Private Sub 結果図ToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs) Handles ToolStripButton13.CheckedChanged, 結果図ToolStripMenuItem.CheckedChanged
    End Sub
End Class
