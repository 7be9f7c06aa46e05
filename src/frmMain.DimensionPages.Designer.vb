Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.Label347.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label347.Name = "Label347"
        Me.Label347.Size = New System.Drawing.Size(67, 15)
        Me.Label347.TabIndex = 29
        Me.Label347.Text = "法平隔壁"
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(7, 79)
        Me.Label72.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(97, 15)
        Me.Label72.TabIndex = 28
        Me.Label72.Text = "後壁－遊水部"
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(7, 210)
        Me.Label71.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(97, 15)
        Me.Label71.TabIndex = 27
        Me.Label71.Text = "隔壁－遊水部"
        Me.TxtKakuY.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtKakuY.Location = New System.Drawing.Point(115, 206)
        Me.TxtKakuY.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtKakuY.Name = "TxtKakuY"
        Me.TxtKakuY.Size = New System.Drawing.Size(60, 22)
        Me.TxtKakuY.TabIndex = 7
        Me.TxtKouY.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtKouY.Location = New System.Drawing.Point(115, 75)
        Me.TxtKouY.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtKouY.Name = "TxtKouY"
        Me.TxtKouY.Size = New System.Drawing.Size(60, 22)
        Me.TxtKouY.TabIndex = 2
        Me.TxtSokuHyou.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSokuHyou.Location = New System.Drawing.Point(115, 101)
        Me.TxtSokuHyou.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSokuHyou.Name = "TxtSokuHyou"
        Me.TxtSokuHyou.Size = New System.Drawing.Size(60, 22)
        Me.TxtSokuHyou.TabIndex = 3
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(7, 105)
        Me.Label36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(37, 15)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "側壁"
        Me.TxtMat.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtMat.Location = New System.Drawing.Point(115, 286)
        Me.TxtMat.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtMat.Name = "TxtMat"
        Me.TxtMat.Size = New System.Drawing.Size(60, 22)
        Me.TxtMat.TabIndex = 10
        Me.TxtSokuIkei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSokuIkei.Location = New System.Drawing.Point(115, 128)
        Me.TxtSokuIkei.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSokuIkei.Name = "TxtSokuIkei"
        Me.TxtSokuIkei.Size = New System.Drawing.Size(60, 22)
        Me.TxtSokuIkei.TabIndex = 4
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(7, 131)
        Me.Label41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(97, 15)
        Me.Label41.TabIndex = 23
        Me.Label41.Text = "側壁－異形部"
        Me.TxtTei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtTei.Location = New System.Drawing.Point(115, 260)
        Me.TxtTei.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtTei.Name = "TxtTei"
        Me.TxtTei.Size = New System.Drawing.Size(60, 22)
        Me.TxtTei.TabIndex = 9
        Me.TxtHanti.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtHanti.Location = New System.Drawing.Point(115, 234)
        Me.TxtHanti.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtHanti.Name = "TxtHanti"
        Me.TxtHanti.Size = New System.Drawing.Size(60, 22)
        Me.TxtHanti.TabIndex = 8
        Me.TxtKakuCok.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtKakuCok.Location = New System.Drawing.Point(115, 154)
        Me.TxtKakuCok.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtKakuCok.Name = "TxtKakuCok"
        Me.TxtKakuCok.Size = New System.Drawing.Size(60, 22)
        Me.TxtKakuCok.TabIndex = 5
        Me.TxtKou.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtKou.Location = New System.Drawing.Point(115, 49)
        Me.TxtKou.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtKou.Name = "TxtKou"
        Me.TxtKou.Size = New System.Drawing.Size(60, 22)
        Me.TxtKou.TabIndex = 1
        Me.TxtMae.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtMae.Location = New System.Drawing.Point(115, 22)
        Me.TxtMae.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtMae.Name = "TxtMae"
        Me.TxtMae.Size = New System.Drawing.Size(60, 22)
        Me.TxtMae.TabIndex = 0
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(7, 290)
        Me.Label37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(98, 15)
        Me.Label37.TabIndex = 6
        Me.Label37.Text = "摩擦増大マット"
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(7, 264)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(37, 15)
        Me.Label38.TabIndex = 5
        Me.Label38.Text = "底版"
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(7, 238)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(43, 15)
        Me.Label39.TabIndex = 4
        Me.Label39.Text = "ハンチ"
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(7, 158)
        Me.Label40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(67, 15)
        Me.Label40.TabIndex = 3
        Me.Label40.Text = "法直隔壁"
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(7, 52)
        Me.Label42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(37, 15)
        Me.Label42.TabIndex = 1
        Me.Label42.Text = "後壁"
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(7, 26)
        Me.Label43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(37, 15)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "前壁"
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.Label118)
        Me.GroupBox6.Controls.Add(Me.Txt10)
        Me.GroupBox6.Controls.Add(Me.Txt9)
        Me.GroupBox6.Controls.Add(Me.Txt8)
        Me.GroupBox6.Controls.Add(Me.Txt7)
        Me.GroupBox6.Controls.Add(Me.Label117)
        Me.GroupBox6.Controls.Add(Me.Txt6)
        Me.GroupBox6.Controls.Add(Me.Txt5)
        Me.GroupBox6.Controls.Add(Me.Txt4)
        Me.GroupBox6.Controls.Add(Me.Txt3)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Location = New System.Drawing.Point(216, 12)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Size = New System.Drawing.Size(271, 254)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "フーチング(m)"
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(9, 174)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(223, 15)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "※フーチングがない場合は幅0を入力"
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(9, 226)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(243, 15)
        Me.Label19.TabIndex = 15
        Me.Label19.Text = "※フーチングハンチは水平形状のみ有効"
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(9, 200)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(210, 15)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "※付根高＝先端高なら水平形状"
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(200, 26)
        Me.Label118.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(37, 15)
        Me.Label118.TabIndex = 13
        Me.Label118.Text = "陸側"
        Me.Txt10.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt10.Location = New System.Drawing.Point(188, 134)
        Me.Txt10.Margin = New System.Windows.Forms.Padding(4)
        Me.Txt10.Name = "Txt10"
        Me.Txt10.Size = New System.Drawing.Size(60, 22)
        Me.Txt10.TabIndex = 7
        Me.Txt10.Text = "999.999"
        Me.Txt9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt9.Location = New System.Drawing.Point(188, 106)
        Me.Txt9.Margin = New System.Windows.Forms.Padding(4)
        Me.Txt9.Name = "Txt9"
        Me.Txt9.Size = New System.Drawing.Size(60, 22)
        Me.Txt9.TabIndex = 5
        Me.Txt9.Text = "999.999"
        Me.Txt8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt8.Location = New System.Drawing.Point(188, 80)
        Me.Txt8.Margin = New System.Windows.Forms.Padding(4)
        Me.Txt8.Name = "Txt8"
        Me.Txt8.Size = New System.Drawing.Size(60, 22)
        Me.Txt8.TabIndex = 3
        Me.Txt8.Text = "999.999"
        Me.Txt7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt7.Location = New System.Drawing.Point(188, 54)
        Me.Txt7.Margin = New System.Windows.Forms.Padding(4)
        Me.Txt7.Name = "Txt7"
        Me.Txt7.Size = New System.Drawing.Size(60, 22)
        Me.Txt7.TabIndex = 1
        Me.Txt7.Text = "999.999"
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(123, 26)
        Me.Label117.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(37, 15)
        Me.Label117.TabIndex = 8
        Me.Label117.Text = "海側"
        Me.Txt6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt6.Location = New System.Drawing.Point(119, 134)
        Me.Txt6.Margin = New System.Windows.Forms.Padding(4)
        Me.Txt6.Name = "Txt6"
        Me.Txt6.Size = New System.Drawing.Size(60, 22)
        Me.Txt6.TabIndex = 6
        Me.Txt6.Text = "999.999"
        Me.Txt5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt5.Location = New System.Drawing.Point(119, 106)
        Me.Txt5.Margin = New System.Windows.Forms.Padding(4)
        Me.Txt5.Name = "Txt5"
        Me.Txt5.Size = New System.Drawing.Size(60, 22)
        Me.Txt5.TabIndex = 4
        Me.Txt5.Text = "999.999"
        Me.Txt4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt4.Location = New System.Drawing.Point(119, 80)
        Me.Txt4.Margin = New System.Windows.Forms.Padding(4)
        Me.Txt4.Name = "Txt4"
        Me.Txt4.Size = New System.Drawing.Size(60, 22)
        Me.Txt4.TabIndex = 2
        Me.Txt4.Text = "999.999"
        Me.Txt3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt3.Location = New System.Drawing.Point(119, 54)
        Me.Txt3.Margin = New System.Windows.Forms.Padding(4)
        Me.Txt3.Name = "Txt3"
        Me.Txt3.Size = New System.Drawing.Size(60, 22)
        Me.Txt3.TabIndex = 0
        Me.Txt3.Text = "999.999"
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 138)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 15)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "フーチングハンチ"
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 110)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 15)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "付根高"
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 84)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 15)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "先端高"
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 58)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 15)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "幅"
        Me.GroupBox5.Controls.Add(Me.TxtYH)
        Me.GroupBox5.Controls.Add(Me.Label67)
        Me.GroupBox5.Controls.Add(Me.TxtKH)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Location = New System.Drawing.Point(17, 12)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Size = New System.Drawing.Size(188, 86)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "堤体(m)"
        Me.TxtYH.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtYH.Location = New System.Drawing.Point(115, 52)
        Me.TxtYH.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtYH.Name = "TxtYH"
        Me.TxtYH.Size = New System.Drawing.Size(60, 22)
        Me.TxtYH.TabIndex = 3
        Me.TxtYH.Text = "999.999"
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(7, 56)
        Me.Label67.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(77, 15)
        Me.Label67.TabIndex = 2
        Me.Label67.Text = "遊水部高さ"
        Me.TxtKH.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtKH.Location = New System.Drawing.Point(115, 21)
        Me.TxtKH.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtKH.Name = "TxtKH"
        Me.TxtKH.Size = New System.Drawing.Size(60, 22)
        Me.TxtKH.TabIndex = 1
        Me.TxtKH.Text = "999.999"
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 25)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "ケーソン高さ"
        Me.TabPage4.Controls.Add(Me.GroupBox7)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage4.Size = New System.Drawing.Size(416, 31)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "寸法(2)"
        Me.GroupBox7.Controls.Add(Me.LblY1)
        Me.GroupBox7.Controls.Add(Me.LblX2)
        Me.GroupBox7.Controls.Add(Me.LblY2)
        Me.GroupBox7.Controls.Add(Me.LblX1)
        Me.GroupBox7.Controls.Add(Me.Label102)
        Me.GroupBox7.Controls.Add(Me.GroupBox11)
        Me.GroupBox7.Controls.Add(Me.GroupBox4)
        Me.GroupBox7.Controls.Add(Me.Lbl1AllY)
        Me.GroupBox7.Controls.Add(Me.Label101)
        Me.GroupBox7.Controls.Add(Me.LblRAll)
        Me.GroupBox7.Controls.Add(Me.Label100)
        Me.GroupBox7.Controls.Add(Me.Lbl1AllN)
        Me.GroupBox7.Controls.Add(Me.Label94)
        Me.GroupBox7.Controls.Add(Me.Label75)
        Me.GroupBox7.Controls.Add(Me.Label91)
        Me.GroupBox7.Controls.Add(Me.GrpR1Y)
        Me.GroupBox7.Controls.Add(Me.Label90)
        Me.GroupBox7.Controls.Add(Me.Label35)
        Me.GroupBox7.Controls.Add(Me.GrpR1)
        Me.GroupBox7.Controls.Add(Me.PictureBox6)
        Me.GroupBox7.Controls.Add(Me.GrpRA)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox7.Size = New System.Drawing.Size(1040, 550)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "室寸法(m)"
        Me.LblY1.AutoSize = True
        Me.LblY1.BackColor = System.Drawing.Color.Black
        Me.LblY1.ForeColor = System.Drawing.Color.Yellow
        Me.LblY1.Location = New System.Drawing.Point(937, 484)
        Me.LblY1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblY1.Name = "LblY1"
        Me.LblY1.Size = New System.Drawing.Size(32, 15)
        Me.LblY1.TabIndex = 27
        Me.LblY1.Text = "Ｙ←"
        Me.LblX2.BackColor = System.Drawing.Color.Black
        Me.LblX2.ForeColor = System.Drawing.Color.Yellow
        Me.LblX2.Location = New System.Drawing.Point(963, 41)
        Me.LblX2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblX2.Name = "LblX2"
        Me.LblX2.Size = New System.Drawing.Size(19, 34)
        Me.LblX2.TabIndex = 30
        Me.LblX2.Text = "↓Ｘ"
        Me.LblY2.AutoSize = True
        Me.LblY2.BackColor = System.Drawing.Color.Black
        Me.LblY2.ForeColor = System.Drawing.Color.Yellow
        Me.LblY2.Location = New System.Drawing.Point(937, 32)
        Me.LblY2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblY2.Name = "LblY2"
        Me.LblY2.Size = New System.Drawing.Size(32, 15)
        Me.LblY2.TabIndex = 29
        Me.LblY2.Text = "Ｙ←"
        Me.LblX1.BackColor = System.Drawing.Color.Black
        Me.LblX1.ForeColor = System.Drawing.Color.Yellow
        Me.LblX1.Location = New System.Drawing.Point(963, 458)
        Me.LblX1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblX1.Name = "LblX1"
        Me.LblX1.Size = New System.Drawing.Size(19, 34)
        Me.LblX1.TabIndex = 28
        Me.LblX1.Text = "Ｘ↑"
        Me.Label102.BackColor = System.Drawing.Color.Black
        Me.Label102.ForeColor = System.Drawing.Color.Yellow
        Me.Label102.Location = New System.Drawing.Point(681, 484)
        Me.Label102.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(76, 24)
        Me.Label102.TabIndex = 26
        Me.Label102.Text = "★異形部"
        Me.GroupBox11.Controls.Add(Me.OptIkei1)
        Me.GroupBox11.Controls.Add(Me.OptIkei0)
        Me.GroupBox11.Location = New System.Drawing.Point(216, 22)
        Me.GroupBox11.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox11.Size = New System.Drawing.Size(213, 90)
        Me.GroupBox11.TabIndex = 1
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "異形部の位置"
        Me.OptIkei1.AutoSize = True
        Me.OptIkei1.Location = New System.Drawing.Point(12, 54)
        Me.OptIkei1.Margin = New System.Windows.Forms.Padding(4)
        Me.OptIkei1.Name = "OptIkei1"
        Me.OptIkei1.Size = New System.Drawing.Size(182, 19)
        Me.OptIkei1.TabIndex = 1
        Me.OptIkei1.TabStop = True
        Me.OptIkei1.Text = "右図で下側(１室は上から)"
        Me.OptIkei1.UseVisualStyleBackColor = True
        Me.OptIkei0.AutoSize = True
        Me.OptIkei0.Location = New System.Drawing.Point(12, 24)
        Me.OptIkei0.Margin = New System.Windows.Forms.Padding(4)
        Me.OptIkei0.Name = "OptIkei0"
        Me.OptIkei0.Size = New System.Drawing.Size(182, 19)
        Me.OptIkei0.TabIndex = 0
        Me.OptIkei0.TabStop = True
        Me.OptIkei0.Text = "右図で上側(１室は下から)"
        Me.OptIkei0.UseVisualStyleBackColor = True
        Me.GroupBox4.Controls.Add(Me.ComboRNA)
        Me.GroupBox4.Controls.Add(Me.ComboRN1)
        Me.GroupBox4.Controls.Add(Me.Label81)
        Me.GroupBox4.Controls.Add(Me.Label82)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 22)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Size = New System.Drawing.Size(188, 90)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "室数"
        Me.ComboRNA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboRNA.FormattingEnabled = True
        Me.ComboRNA.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        Me.ComboRNA.Location = New System.Drawing.Point(116, 22)
        Me.ComboRNA.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboRNA.Name = "ComboRNA"
        Me.ComboRNA.Size = New System.Drawing.Size(60, 23)
        Me.ComboRNA.TabIndex = 0
        Me.ComboRN1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboRN1.FormattingEnabled = True
        Me.ComboRN1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        Me.ComboRN1.Location = New System.Drawing.Point(116, 55)
        Me.ComboRN1.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboRN1.Name = "ComboRN1"
        Me.ComboRN1.Size = New System.Drawing.Size(60, 23)
        Me.ComboRN1.TabIndex = 1
        Me.Label81.AutoSize = True
        Me.Label81.ForeColor = System.Drawing.Color.DeepPink
        Me.Label81.Location = New System.Drawing.Point(197, 59)
        Me.Label81.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(120, 15)
        Me.Label81.TabIndex = 8
        Me.Label81.Text = "最大８室：１～８室"
        Me.Label82.AutoSize = True
        Me.Label82.ForeColor = System.Drawing.Color.DeepPink
        Me.Label82.Location = New System.Drawing.Point(197, 26)
        Me.Label82.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(123, 15)
        Me.Label82.TabIndex = 9
        Me.Label82.Text = "最大８室：Ａ～Ｈ室"
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 26)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 15)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "法線直角方向"
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 59)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "法線平行方向"
        Me.Lbl1AllY.AutoSize = True
        Me.Lbl1AllY.Location = New System.Drawing.Point(232, 470)
        Me.Lbl1AllY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl1AllY.Name = "Lbl1AllY"
        Me.Lbl1AllY.Size = New System.Drawing.Size(157, 15)
        Me.Lbl1AllY.TabIndex = 18
        Me.Lbl1AllY.Text = "法線平行方向－遊水部"
        Me.Label101.BackColor = System.Drawing.Color.Black
        Me.Label101.ForeColor = System.Drawing.Color.Cyan
        Me.Label101.Location = New System.Drawing.Point(965, 229)
        Me.Label101.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(27, 126)
        Me.Label101.TabIndex = 25
        Me.Label101.Text = "陸側／港内側"
        Me.LblRAll.AutoSize = True
        Me.LblRAll.Location = New System.Drawing.Point(21, 444)
        Me.LblRAll.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblRAll.Name = "LblRAll"
        Me.LblRAll.Size = New System.Drawing.Size(97, 15)
        Me.LblRAll.TabIndex = 17
        Me.LblRAll.Text = "法線直角方向"
        Me.Label100.BackColor = System.Drawing.Color.Black
        Me.Label100.ForeColor = System.Drawing.Color.Cyan
        Me.Label100.Location = New System.Drawing.Point(453, 231)
        Me.Label100.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(27, 126)
        Me.Label100.TabIndex = 24
        Me.Label100.Text = "海側／港外側"
        Me.Lbl1AllN.AutoSize = True
        Me.Lbl1AllN.Location = New System.Drawing.Point(21, 470)
        Me.Lbl1AllN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl1AllN.Name = "Lbl1AllN"
        Me.Lbl1AllN.Size = New System.Drawing.Size(142, 15)
        Me.Lbl1AllN.TabIndex = 16
        Me.Lbl1AllN.Text = "法線平行方向－通常"
        Me.Label94.BackColor = System.Drawing.Color.Black
        Me.Label94.ForeColor = System.Drawing.Color.Yellow
        Me.Label94.Location = New System.Drawing.Point(681, 32)
        Me.Label94.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(76, 24)
        Me.Label94.TabIndex = 23
        Me.Label94.Text = "★異形部"
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(21, 419)
        Me.Label75.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(103, 15)
        Me.Label75.TabIndex = 15
        Me.Label75.Text = "底版全体幅(m)"
        Me.Label91.BackColor = System.Drawing.Color.Black
        Me.Label91.ForeColor = System.Drawing.Color.Lime
        Me.Label91.Location = New System.Drawing.Point(453, 386)
        Me.Label91.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(27, 104)
        Me.Label91.TabIndex = 22
        Me.Label91.Text = "法線平行方向"
        Me.GrpR1Y.Controls.Add(Me.TxtRSz1Y8)
        Me.GrpR1Y.Controls.Add(Me.TxtRSz1Y7)
        Me.GrpR1Y.Controls.Add(Me.TxtRSz1Y6)
        Me.GrpR1Y.Controls.Add(Me.TxtRSz1Y5)
        Me.GrpR1Y.Controls.Add(Me.TxtRSz1Y4)
        Me.GrpR1Y.Controls.Add(Me.TxtRSz1Y3)
        Me.GrpR1Y.Controls.Add(Me.TxtRSz1Y2)
        Me.GrpR1Y.Controls.Add(Me.TxtRSz1Y1)
        Me.GrpR1Y.Controls.Add(Me.Label14)
        Me.GrpR1Y.Controls.Add(Me.Label15)
        Me.GrpR1Y.Controls.Add(Me.Label16)
        Me.GrpR1Y.Controls.Add(Me.Label50)
        Me.GrpR1Y.Controls.Add(Me.Label51)
        Me.GrpR1Y.Controls.Add(Me.Label52)
        Me.GrpR1Y.Controls.Add(Me.Label65)
        Me.GrpR1Y.Controls.Add(Me.Label66)
        Me.GrpR1Y.Location = New System.Drawing.Point(292, 132)
        Me.GrpR1Y.Margin = New System.Windows.Forms.Padding(4)
        Me.GrpR1Y.Name = "GrpR1Y"
        Me.GrpR1Y.Padding = New System.Windows.Forms.Padding(4)
        Me.GrpR1Y.Size = New System.Drawing.Size(139, 255)
        Me.GrpR1Y.TabIndex = 3
        Me.GrpR1Y.TabStop = False
        Me.GrpR1Y.Text = "法線平行方向－遊水部"
        Me.TxtRSz1Y8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz1Y8.Location = New System.Drawing.Point(52, 222)
        Me.TxtRSz1Y8.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz1Y8.Name = "TxtRSz1Y8"
        Me.TxtRSz1Y8.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz1Y8.TabIndex = 7
        Me.TxtRSz1Y7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz1Y7.Location = New System.Drawing.Point(52, 196)
        Me.TxtRSz1Y7.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz1Y7.Name = "TxtRSz1Y7"
        Me.TxtRSz1Y7.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz1Y7.TabIndex = 6
        Me.TxtRSz1Y6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz1Y6.Location = New System.Drawing.Point(52, 170)
        Me.TxtRSz1Y6.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz1Y6.Name = "TxtRSz1Y6"
        Me.TxtRSz1Y6.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz1Y6.TabIndex = 5
        Me.TxtRSz1Y5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz1Y5.Location = New System.Drawing.Point(52, 144)
        Me.TxtRSz1Y5.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz1Y5.Name = "TxtRSz1Y5"
        Me.TxtRSz1Y5.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz1Y5.TabIndex = 4
        Me.TxtRSz1Y4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz1Y4.Location = New System.Drawing.Point(52, 118)
        Me.TxtRSz1Y4.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz1Y4.Name = "TxtRSz1Y4"
        Me.TxtRSz1Y4.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz1Y4.TabIndex = 3
        Me.TxtRSz1Y3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz1Y3.Location = New System.Drawing.Point(52, 91)
        Me.TxtRSz1Y3.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz1Y3.Name = "TxtRSz1Y3"
        Me.TxtRSz1Y3.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz1Y3.TabIndex = 2
        Me.TxtRSz1Y2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz1Y2.Location = New System.Drawing.Point(52, 65)
        Me.TxtRSz1Y2.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz1Y2.Name = "TxtRSz1Y2"
        Me.TxtRSz1Y2.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz1Y2.TabIndex = 1
        Me.TxtRSz1Y1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz1Y1.Location = New System.Drawing.Point(52, 39)
        Me.TxtRSz1Y1.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz1Y1.Name = "TxtRSz1Y1"
        Me.TxtRSz1Y1.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz1Y1.TabIndex = 0
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 226)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 15)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "８室"
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 200)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 15)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "７室"
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 174)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 15)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "６室"
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(8, 148)
        Me.Label50.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(32, 15)
        Me.Label50.TabIndex = 4
        Me.Label50.Text = "５室"
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(8, 121)
        Me.Label51.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(32, 15)
        Me.Label51.TabIndex = 3
        Me.Label51.Text = "４室"
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(8, 95)
        Me.Label52.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(32, 15)
        Me.Label52.TabIndex = 2
        Me.Label52.Text = "３室"
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(8, 69)
        Me.Label65.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(32, 15)
        Me.Label65.TabIndex = 1
        Me.Label65.Text = "２室"
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(8, 42)
        Me.Label66.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(32, 15)
        Me.Label66.TabIndex = 0
        Me.Label66.Text = "１室"
        Me.Label90.AutoSize = True
        Me.Label90.BackColor = System.Drawing.Color.Black
        Me.Label90.ForeColor = System.Drawing.Color.Lime
        Me.Label90.Location = New System.Drawing.Point(487, 484)
        Me.Label90.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(97, 15)
        Me.Label90.TabIndex = 21
        Me.Label90.Text = "法線直角方向"
        Me.Label35.AutoSize = True
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(17, 494)
        Me.Label35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(253, 15)
        Me.Label35.TabIndex = 9
        Me.Label35.Text = "※室寸法は内のり寸法で入力してください"
        Me.GrpR1.Controls.Add(Me.TxtRSz18)
        Me.GrpR1.Controls.Add(Me.TxtRSz17)
        Me.GrpR1.Controls.Add(Me.TxtRSz16)
        Me.GrpR1.Controls.Add(Me.TxtRSz15)
        Me.GrpR1.Controls.Add(Me.TxtRSz14)
        Me.GrpR1.Controls.Add(Me.TxtRSz13)
        Me.GrpR1.Controls.Add(Me.TxtRSz12)
        Me.GrpR1.Controls.Add(Me.TxtRSz11)
        Me.GrpR1.Controls.Add(Me.Label27)
        Me.GrpR1.Controls.Add(Me.Label28)
        Me.GrpR1.Controls.Add(Me.Label29)
        Me.GrpR1.Controls.Add(Me.Label30)
        Me.GrpR1.Controls.Add(Me.Label31)
        Me.GrpR1.Controls.Add(Me.Label32)
        Me.GrpR1.Controls.Add(Me.Label33)
        Me.GrpR1.Controls.Add(Me.Label34)
        Me.GrpR1.Location = New System.Drawing.Point(153, 132)
        Me.GrpR1.Margin = New System.Windows.Forms.Padding(4)
        Me.GrpR1.Name = "GrpR1"
        Me.GrpR1.Padding = New System.Windows.Forms.Padding(4)
        Me.GrpR1.Size = New System.Drawing.Size(131, 255)
        Me.GrpR1.TabIndex = 2
        Me.GrpR1.TabStop = False
        Me.GrpR1.Text = "法線平行方向"
        Me.TxtRSz18.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz18.Location = New System.Drawing.Point(56, 222)
        Me.TxtRSz18.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz18.Name = "TxtRSz18"
        Me.TxtRSz18.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz18.TabIndex = 7
        Me.TxtRSz17.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz17.Location = New System.Drawing.Point(56, 196)
        Me.TxtRSz17.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz17.Name = "TxtRSz17"
        Me.TxtRSz17.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz17.TabIndex = 6
        Me.TxtRSz16.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz16.Location = New System.Drawing.Point(56, 170)
        Me.TxtRSz16.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz16.Name = "TxtRSz16"
        Me.TxtRSz16.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz16.TabIndex = 5
        Me.TxtRSz15.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz15.Location = New System.Drawing.Point(56, 144)
        Me.TxtRSz15.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz15.Name = "TxtRSz15"
        Me.TxtRSz15.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz15.TabIndex = 4
        Me.TxtRSz14.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz14.Location = New System.Drawing.Point(56, 118)
        Me.TxtRSz14.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz14.Name = "TxtRSz14"
        Me.TxtRSz14.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz14.TabIndex = 3
        Me.TxtRSz13.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz13.Location = New System.Drawing.Point(56, 91)
        Me.TxtRSz13.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz13.Name = "TxtRSz13"
        Me.TxtRSz13.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz13.TabIndex = 2
        Me.TxtRSz12.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz12.Location = New System.Drawing.Point(56, 65)
        Me.TxtRSz12.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz12.Name = "TxtRSz12"
        Me.TxtRSz12.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz12.TabIndex = 1
        Me.TxtRSz11.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSz11.Location = New System.Drawing.Point(56, 39)
        Me.TxtRSz11.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSz11.Name = "TxtRSz11"
        Me.TxtRSz11.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSz11.TabIndex = 0
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(13, 226)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(32, 15)
        Me.Label27.TabIndex = 7
        Me.Label27.Text = "８室"
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(13, 200)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(32, 15)
        Me.Label28.TabIndex = 6
        Me.Label28.Text = "７室"
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(13, 174)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(32, 15)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "６室"
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(13, 148)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(32, 15)
        Me.Label30.TabIndex = 4
        Me.Label30.Text = "５室"
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(13, 121)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(32, 15)
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "４室"
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(13, 95)
        Me.Label32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(32, 15)
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "３室"
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(13, 69)
        Me.Label33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(32, 15)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "２室"
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(13, 42)
        Me.Label34.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(32, 15)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "１室"
        Me.PictureBox6.BackColor = System.Drawing.Color.Black
        Me.PictureBox6.Location = New System.Drawing.Point(449, 20)
        Me.PictureBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(543, 492)
        Me.PictureBox6.TabIndex = 19
        Me.PictureBox6.TabStop = False
        Me.GrpRA.Controls.Add(Me.TxtRSzA8)
        Me.GrpRA.Controls.Add(Me.TxtRSzA7)
        Me.GrpRA.Controls.Add(Me.TxtRSzA6)
        Me.GrpRA.Controls.Add(Me.TxtRSzA5)
        Me.GrpRA.Controls.Add(Me.TxtRSzA4)
        Me.GrpRA.Controls.Add(Me.TxtRSzA3)
        Me.GrpRA.Controls.Add(Me.TxtRSzA2)
        Me.GrpRA.Controls.Add(Me.TxtRSzA1)
        Me.GrpRA.Controls.Add(Me.Label26)
        Me.GrpRA.Controls.Add(Me.Label25)
        Me.GrpRA.Controls.Add(Me.Label24)
        Me.GrpRA.Controls.Add(Me.Label23)
        Me.GrpRA.Controls.Add(Me.Label22)
        Me.GrpRA.Controls.Add(Me.Label21)
        Me.GrpRA.Controls.Add(Me.Label20)
        Me.GrpRA.Controls.Add(Me.Label17)
        Me.GrpRA.Location = New System.Drawing.Point(13, 132)
        Me.GrpRA.Margin = New System.Windows.Forms.Padding(4)
        Me.GrpRA.Name = "GrpRA"
        Me.GrpRA.Padding = New System.Windows.Forms.Padding(4)
        Me.GrpRA.Size = New System.Drawing.Size(125, 255)
        Me.GrpRA.TabIndex = 1
        Me.GrpRA.TabStop = False
        Me.GrpRA.Text = "法線直角方向"
        Me.TxtRSzA8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSzA8.Location = New System.Drawing.Point(51, 222)
        Me.TxtRSzA8.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSzA8.Name = "TxtRSzA8"
        Me.TxtRSzA8.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSzA8.TabIndex = 7
        Me.TxtRSzA7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSzA7.Location = New System.Drawing.Point(51, 196)
        Me.TxtRSzA7.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSzA7.Name = "TxtRSzA7"
        Me.TxtRSzA7.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSzA7.TabIndex = 6
        Me.TxtRSzA6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSzA6.Location = New System.Drawing.Point(51, 170)
        Me.TxtRSzA6.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSzA6.Name = "TxtRSzA6"
        Me.TxtRSzA6.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSzA6.TabIndex = 5
        Me.TxtRSzA5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSzA5.Location = New System.Drawing.Point(51, 144)
        Me.TxtRSzA5.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSzA5.Name = "TxtRSzA5"
        Me.TxtRSzA5.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSzA5.TabIndex = 4
        Me.TxtRSzA4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSzA4.Location = New System.Drawing.Point(51, 118)
        Me.TxtRSzA4.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSzA4.Name = "TxtRSzA4"
        Me.TxtRSzA4.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSzA4.TabIndex = 3
        Me.TxtRSzA3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSzA3.Location = New System.Drawing.Point(51, 91)
        Me.TxtRSzA3.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSzA3.Name = "TxtRSzA3"
        Me.TxtRSzA3.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSzA3.TabIndex = 2
        Me.TxtRSzA2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSzA2.Location = New System.Drawing.Point(51, 65)
        Me.TxtRSzA2.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSzA2.Name = "TxtRSzA2"
        Me.TxtRSzA2.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSzA2.TabIndex = 1
        Me.TxtRSzA1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRSzA1.Location = New System.Drawing.Point(51, 39)
        Me.TxtRSzA1.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtRSzA1.Name = "TxtRSzA1"
        Me.TxtRSzA1.Size = New System.Drawing.Size(60, 22)
        Me.TxtRSzA1.TabIndex = 0
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 226)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(34, 15)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "Ｈ室"
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(8, 200)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(34, 15)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "Ｇ室"
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 174)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(31, 15)
        Me.Label24.TabIndex = 5
        Me.Label24.Text = "Ｆ室"
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(8, 148)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(33, 15)
        Me.Label23.TabIndex = 4
        Me.Label23.Text = "Ｅ室"
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(8, 121)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(33, 15)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "Ｄ室"
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 95)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(33, 15)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Ｃ室"
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(8, 69)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(34, 15)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Ｂ室"
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 42)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 15)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Ａ室"
        Me.TabPage5.Controls.Add(Me.Lbl1AllY2)
        Me.TabPage5.Controls.Add(Me.LblRAll2)
        Me.TabPage5.Controls.Add(Me.Lbl1AllN2)
        Me.TabPage5.Controls.Add(Me.Label340)
        Me.TabPage5.Controls.Add(Me.GroupBox8)
        Me.TabPage5.Controls.Add(Me.PictureBox10)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(416, 31)
        Me.TabPage5.TabIndex = 2
        Me.TabPage5.Text = "異形部"
        Me.Lbl1AllY2.AutoSize = True
        Me.Lbl1AllY2.Location = New System.Drawing.Point(25, 324)
        Me.Lbl1AllY2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl1AllY2.Name = "Lbl1AllY2"
        Me.Lbl1AllY2.Size = New System.Drawing.Size(157, 15)
        Me.Lbl1AllY2.TabIndex = 33
        Me.Lbl1AllY2.Text = "法線平行方向－遊水部"
        Me.LblRAll2.AutoSize = True
        Me.LblRAll2.Location = New System.Drawing.Point(25, 274)
        Me.LblRAll2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblRAll2.Name = "LblRAll2"
        Me.LblRAll2.Size = New System.Drawing.Size(97, 15)
        Me.LblRAll2.TabIndex = 32
        Me.LblRAll2.Text = "法線直角方向"
        Me.Lbl1AllN2.AutoSize = True
        Me.Lbl1AllN2.Location = New System.Drawing.Point(25, 300)
        Me.Lbl1AllN2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl1AllN2.Name = "Lbl1AllN2"
        Me.Lbl1AllN2.Size = New System.Drawing.Size(142, 15)
        Me.Lbl1AllN2.TabIndex = 31
        Me.Lbl1AllN2.Text = "法線平行方向－通常"
        Me.Label340.AutoSize = True
        Me.Label340.Location = New System.Drawing.Point(25, 249)
        Me.Label340.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label340.Name = "Label340"
        Me.Label340.Size = New System.Drawing.Size(103, 15)
        Me.Label340.TabIndex = 30
        Me.Label340.Text = "底版全体幅(m)"
        Me.GroupBox8.Controls.Add(Me.OptIkeibu3)
        Me.GroupBox8.Controls.Add(Me.Label68)
        Me.GroupBox8.Controls.Add(Me.Label49)
        Me.GroupBox8.Controls.Add(Me.OptIkeibu2)
        Me.GroupBox8.Controls.Add(Me.Label48)
        Me.GroupBox8.Controls.Add(Me.OptIkeibu1)
        Me.GroupBox8.Controls.Add(Me.Label47)
        Me.GroupBox8.Controls.Add(Me.Txtθ)
        Me.GroupBox8.Controls.Add(Me.TxtL1)
        Me.GroupBox8.Controls.Add(Me.TxtL2)
        Me.GroupBox8.Controls.Add(Me.BtnICal1)
        Me.GroupBox8.Location = New System.Drawing.Point(15, 28)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox8.Size = New System.Drawing.Size(357, 195)
        Me.GroupBox8.TabIndex = 28
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "異形部寸法"
        Me.OptIkeibu3.AutoSize = True
        Me.OptIkeibu3.Location = New System.Drawing.Point(13, 89)
        Me.OptIkeibu3.Margin = New System.Windows.Forms.Padding(4)
        Me.OptIkeibu3.Name = "OptIkeibu3"
        Me.OptIkeibu3.Size = New System.Drawing.Size(190, 19)
        Me.OptIkeibu3.TabIndex = 2
        Me.OptIkeibu3.TabStop = True
        Me.OptIkeibu3.Text = "陸側/港内側堤体幅L2(m)"
        Me.OptIkeibu3.UseVisualStyleBackColor = True
        Me.Label68.AutoSize = True
        Me.Label68.ForeColor = System.Drawing.Color.Blue
        Me.Label68.Location = New System.Drawing.Point(12, 130)
        Me.Label68.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(275, 15)
        Me.Label68.TabIndex = 19
        Me.Label68.Text = "※入力を省略する項目を１つ選択してください"
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(75, 314)
        Me.Label49.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(133, 15)
        Me.Label49.TabIndex = 7
        Me.Label49.Text = "法直方向提体幅(m)"
        Me.OptIkeibu2.AutoSize = True
        Me.OptIkeibu2.Location = New System.Drawing.Point(13, 61)
        Me.OptIkeibu2.Margin = New System.Windows.Forms.Padding(4)
        Me.OptIkeibu2.Name = "OptIkeibu2"
        Me.OptIkeibu2.Size = New System.Drawing.Size(190, 19)
        Me.OptIkeibu2.TabIndex = 1
        Me.OptIkeibu2.TabStop = True
        Me.OptIkeibu2.Text = "海側/港外側堤体幅L1(m)"
        Me.OptIkeibu2.UseVisualStyleBackColor = True
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(75, 286)
        Me.Label48.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(135, 15)
        Me.Label48.TabIndex = 6
        Me.Label48.Text = "陸側提体幅 Ｌ２’(m)"
        Me.OptIkeibu1.AutoSize = True
        Me.OptIkeibu1.Location = New System.Drawing.Point(13, 34)
        Me.OptIkeibu1.Margin = New System.Windows.Forms.Padding(4)
        Me.OptIkeibu1.Name = "OptIkeibu1"
        Me.OptIkeibu1.Size = New System.Drawing.Size(128, 19)
        Me.OptIkeibu1.TabIndex = 0
        Me.OptIkeibu1.TabStop = True
        Me.OptIkeibu1.Text = "切り取り角θ(度)"
        Me.OptIkeibu1.UseVisualStyleBackColor = True
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(75, 259)
        Me.Label47.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(135, 15)
        Me.Label47.TabIndex = 4
        Me.Label47.Text = "海側提体幅 Ｌ１’(m)"
        Me.Txtθ.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txtθ.Location = New System.Drawing.Point(239, 32)
        Me.Txtθ.Margin = New System.Windows.Forms.Padding(4)
        Me.Txtθ.Name = "Txtθ"
        Me.Txtθ.Size = New System.Drawing.Size(84, 22)
        Me.Txtθ.TabIndex = 5
        Me.Txtθ.Text = "80"
        Me.TxtL1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtL1.Location = New System.Drawing.Point(239, 60)
        Me.TxtL1.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtL1.Name = "TxtL1"
        Me.TxtL1.Size = New System.Drawing.Size(84, 22)
        Me.TxtL1.TabIndex = 11
        Me.TxtL1.Text = "20.9"
        Me.TxtL2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtL2.Location = New System.Drawing.Point(239, 88)
        Me.TxtL2.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtL2.Name = "TxtL2"
        Me.TxtL2.Size = New System.Drawing.Size(84, 22)
        Me.TxtL2.TabIndex = 12
        Me.TxtL2.Text = "17.58"
        Me.BtnICal1.Location = New System.Drawing.Point(139, 151)
        Me.BtnICal1.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnICal1.Name = "BtnICal1"
        Me.BtnICal1.Size = New System.Drawing.Size(200, 28)
        Me.BtnICal1.TabIndex = 20
        Me.BtnICal1.Text = "入力不可項目のセット"
        Me.BtnICal1.UseVisualStyleBackColor = True
    End Sub

End Class
