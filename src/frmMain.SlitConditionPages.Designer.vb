Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.BtnICal1.Visible = False
        '
        'PictureBox10
        '
        Me.PictureBox10.BackColor = System.Drawing.Color.Black
        Me.PictureBox10.ImageLocation = ""
        Me.PictureBox10.Location = New System.Drawing.Point(441, 9)
        Me.PictureBox10.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(444, 400)
        Me.PictureBox10.TabIndex = 29
        Me.PictureBox10.TabStop = False
        Me.PictureBox10.WaitOnLoad = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Button2)
        Me.TabPage6.Controls.Add(Me.GroupBox19)
        Me.TabPage6.Controls.Add(Me.PictureBox9)
        Me.TabPage6.Controls.Add(Me.GroupBox14)
        Me.TabPage6.Controls.Add(Me.GroupBox13)
        Me.TabPage6.Controls.Add(Me.AeC_GRIDスリット部)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(416, 31)
        Me.TabPage6.TabIndex = 3
        Me.TabPage6.Text = "スリット部"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(37, 145)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(147, 29)
        Me.Button2.TabIndex = 22
        Me.Button2.Text = "隔壁部スリット詳細"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.Label13)
        Me.GroupBox19.Controls.Add(Me.Button16)
        Me.GroupBox19.Controls.Add(Me.Label106)
        Me.GroupBox19.Controls.Add(Me.Label105)
        Me.GroupBox19.Controls.Add(Me.Label104)
        Me.GroupBox19.Controls.Add(Me.txtSisuibanGZ)
        Me.GroupBox19.Controls.Add(Me.txtSisuibanGY)
        Me.GroupBox19.Controls.Add(Me.txtSisuibanGX)
        Me.GroupBox19.Controls.Add(Me.txtSisuibanW)
        Me.GroupBox19.Controls.Add(Me.Label99)
        Me.GroupBox19.Controls.Add(Me.Label98)
        Me.GroupBox19.Controls.Add(Me.Label97)
        Me.GroupBox19.Controls.Add(Me.Label95)
        Me.GroupBox19.Location = New System.Drawing.Point(421, 8)
        Me.GroupBox19.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox19.Size = New System.Drawing.Size(335, 184)
        Me.GroupBox19.TabIndex = 3
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "止水板"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 48)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 15)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "重心位置(m)"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(107, 146)
        Me.Button16.Margin = New System.Windows.Forms.Padding(4)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(79, 30)
        Me.Button16.TabIndex = 16
        Me.Button16.Text = "参考値"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(107, 124)
        Me.Label106.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(60, 15)
        Me.Label106.TabIndex = 15
        Me.Label106.Text = "Z参考値"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(107, 98)
        Me.Label105.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(61, 15)
        Me.Label105.TabIndex = 14
        Me.Label105.Text = "Y参考値"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(107, 74)
        Me.Label104.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(61, 15)
        Me.Label104.TabIndex = 13
        Me.Label104.Text = "X参考値"
        '
        'txtSisuibanGZ
        '
        Me.txtSisuibanGZ.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSisuibanGZ.Location = New System.Drawing.Point(33, 122)
        Me.txtSisuibanGZ.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSisuibanGZ.Name = "txtSisuibanGZ"
        Me.txtSisuibanGZ.Size = New System.Drawing.Size(64, 22)
        Me.txtSisuibanGZ.TabIndex = 8
        '
        'txtSisuibanGY
        '
        Me.txtSisuibanGY.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSisuibanGY.Location = New System.Drawing.Point(33, 94)
        Me.txtSisuibanGY.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSisuibanGY.Name = "txtSisuibanGY"
        Me.txtSisuibanGY.Size = New System.Drawing.Size(64, 22)
        Me.txtSisuibanGY.TabIndex = 7
        '
        'txtSisuibanGX
        '
        Me.txtSisuibanGX.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSisuibanGX.Location = New System.Drawing.Point(33, 66)
        Me.txtSisuibanGX.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSisuibanGX.Name = "txtSisuibanGX"
        Me.txtSisuibanGX.Size = New System.Drawing.Size(64, 22)
        Me.txtSisuibanGX.TabIndex = 6
        '
        'txtSisuibanW
        '
        Me.txtSisuibanW.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSisuibanW.Location = New System.Drawing.Point(115, 21)
        Me.txtSisuibanW.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSisuibanW.Name = "txtSisuibanW"
        Me.txtSisuibanW.Size = New System.Drawing.Size(64, 22)
        Me.txtSisuibanW.TabIndex = 5
        Me.txtSisuibanW.Text = "999.9998"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(9, 126)
        Me.Label99.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(15, 15)
        Me.Label99.TabIndex = 4
        Me.Label99.Text = "Z"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(9, 100)
        Me.Label98.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(16, 15)
        Me.Label98.TabIndex = 3
        Me.Label98.Text = "Y"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(9, 74)
        Me.Label97.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(16, 15)
        Me.Label97.TabIndex = 2
        Me.Label97.Text = "X"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(8, 25)
        Me.Label95.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(64, 15)
        Me.Label95.TabIndex = 1
        Me.Label95.Text = "重量(kN)"
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.Color.Black
        Me.PictureBox9.Location = New System.Drawing.Point(764, 15)
        Me.PictureBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(200, 400)
        Me.PictureBox9.TabIndex = 21
        Me.PictureBox9.TabStop = False
        Me.PictureBox9.WaitOnLoad = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label79)
        Me.GroupBox14.Controls.Add(Me.TxtSlitKyori)
        Me.GroupBox14.Controls.Add(Me.Button1)
        Me.GroupBox14.Controls.Add(Me.TxtSlitKankaku)
        Me.GroupBox14.Controls.Add(Me.Label74)
        Me.GroupBox14.Controls.Add(Me.TxtSlitB)
        Me.GroupBox14.Controls.Add(Me.TxtSlitN)
        Me.GroupBox14.Controls.Add(Me.Label77)
        Me.GroupBox14.Controls.Add(Me.Label78)
        Me.GroupBox14.Location = New System.Drawing.Point(207, 8)
        Me.GroupBox14.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox14.Size = New System.Drawing.Size(207, 184)
        Me.GroupBox14.TabIndex = 1
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "一括指定(室単位)"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(8, 58)
        Me.Label79.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(124, 15)
        Me.Label79.TabIndex = 10
        Me.Label79.Text = "スリット間距離Ａ(m)"
        '
        'TxtSlitKyori
        '
        Me.TxtSlitKyori.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSlitKyori.Location = New System.Drawing.Point(140, 54)
        Me.TxtSlitKyori.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSlitKyori.Name = "TxtSlitKyori"
        Me.TxtSlitKyori.Size = New System.Drawing.Size(51, 22)
        Me.TxtSlitKyori.TabIndex = 3
        Me.TxtSlitKyori.Text = "0.5"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(81, 138)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(111, 29)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "グリッドに反映"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtSlitKankaku
        '
        Me.TxtSlitKankaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSlitKankaku.Location = New System.Drawing.Point(140, 106)
        Me.TxtSlitKankaku.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSlitKankaku.Name = "TxtSlitKankaku"
        Me.TxtSlitKankaku.Size = New System.Drawing.Size(51, 22)
        Me.TxtSlitKankaku.TabIndex = 5
        Me.TxtSlitKankaku.Text = "99.999"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.ForeColor = System.Drawing.Color.Black
        Me.Label74.Location = New System.Drawing.Point(8, 110)
        Me.Label74.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(125, 15)
        Me.Label74.TabIndex = 6
        Me.Label74.Text = "スリット間距離Ｂ(m)"
        '
        'TxtSlitB
        '
        Me.TxtSlitB.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSlitB.Location = New System.Drawing.Point(140, 80)
        Me.TxtSlitB.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSlitB.Name = "TxtSlitB"
        Me.TxtSlitB.Size = New System.Drawing.Size(51, 22)
        Me.TxtSlitB.TabIndex = 4
        Me.TxtSlitB.Text = "0.4"
        '
        'TxtSlitN
        '
        Me.TxtSlitN.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSlitN.Location = New System.Drawing.Point(140, 28)
        Me.TxtSlitN.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSlitN.Name = "TxtSlitN"
        Me.TxtSlitN.Size = New System.Drawing.Size(51, 22)
        Me.TxtSlitN.TabIndex = 2
        Me.TxtSlitN.Text = "3"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(8, 84)
        Me.Label77.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(83, 15)
        Me.Label77.TabIndex = 1
        Me.Label77.Text = "スリット幅(m)"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(8, 31)
        Me.Label78.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(62, 15)
        Me.Label78.TabIndex = 0
        Me.Label78.Text = "スリット数"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label73)
        Me.GroupBox13.Controls.Add(Me.TxtSlitKatan)
        Me.GroupBox13.Controls.Add(Me.TxtSlitH)
        Me.GroupBox13.Controls.Add(Me.Label70)
        Me.GroupBox13.Controls.Add(Me.Label69)
        Me.GroupBox13.Location = New System.Drawing.Point(5, 8)
        Me.GroupBox13.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox13.Size = New System.Drawing.Size(193, 114)
        Me.GroupBox13.TabIndex = 0
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "共通項目(m)"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(5, 84)
        Me.Label73.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(162, 15)
        Me.Label73.TabIndex = 6
        Me.Label73.Text = "※ケーソン下端からの距離"
        '
        'TxtSlitKatan
        '
        Me.TxtSlitKatan.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSlitKatan.Location = New System.Drawing.Point(127, 54)
        Me.TxtSlitKatan.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSlitKatan.Name = "TxtSlitKatan"
        Me.TxtSlitKatan.Size = New System.Drawing.Size(51, 22)
        Me.TxtSlitKatan.TabIndex = 1
        Me.TxtSlitKatan.Text = "2.1"
        '
        'TxtSlitH
        '
        Me.TxtSlitH.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSlitH.Location = New System.Drawing.Point(127, 28)
        Me.TxtSlitH.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSlitH.Name = "TxtSlitH"
        Me.TxtSlitH.Size = New System.Drawing.Size(51, 22)
        Me.TxtSlitH.TabIndex = 0
        Me.TxtSlitH.Text = "99.999"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(8, 58)
        Me.Label70.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(107, 15)
        Me.Label70.TabIndex = 1
        Me.Label70.Text = "スリット下端位置"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(8, 31)
        Me.Label69.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(97, 15)
        Me.Label69.TabIndex = 0
        Me.Label69.Text = "スリット長さ(縦)"
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.PictureBox8)
        Me.TabPage7.Controls.Add(Me.GroupBox20)
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(416, 31)
        Me.TabPage7.TabIndex = 4
        Me.TabPage7.Text = "前壁傾斜"
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Black
        Me.PictureBox8.Location = New System.Drawing.Point(493, 15)
        Me.PictureBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(400, 410)
        Me.PictureBox8.TabIndex = 20
        Me.PictureBox8.TabStop = False
        Me.PictureBox8.WaitOnLoad = True
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.TxtKeisyaSizumi)
        Me.GroupBox20.Controls.Add(Me.TxtKeisyaEnchoku)
        Me.GroupBox20.Controls.Add(Me.TxtKeisyaDo)
        Me.GroupBox20.Controls.Add(Me.TxtKeisyaSoku)
        Me.GroupBox20.Controls.Add(Me.Label110)
        Me.GroupBox20.Controls.Add(Me.Label109)
        Me.GroupBox20.Controls.Add(Me.Label108)
        Me.GroupBox20.Controls.Add(Me.Label107)
        Me.GroupBox20.Location = New System.Drawing.Point(19, 16)
        Me.GroupBox20.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox20.Size = New System.Drawing.Size(245, 146)
        Me.GroupBox20.TabIndex = 4
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "前壁傾斜"
        '
        'TxtKeisyaSizumi
        '
        Me.TxtKeisyaSizumi.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtKeisyaSizumi.Location = New System.Drawing.Point(152, 101)
        Me.TxtKeisyaSizumi.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtKeisyaSizumi.Name = "TxtKeisyaSizumi"
        Me.TxtKeisyaSizumi.Size = New System.Drawing.Size(84, 22)
        Me.TxtKeisyaSizumi.TabIndex = 3
        '
        'TxtKeisyaEnchoku
        '
        Me.TxtKeisyaEnchoku.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtKeisyaEnchoku.Location = New System.Drawing.Point(152, 75)
        Me.TxtKeisyaEnchoku.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtKeisyaEnchoku.Name = "TxtKeisyaEnchoku"
        Me.TxtKeisyaEnchoku.Size = New System.Drawing.Size(84, 22)
        Me.TxtKeisyaEnchoku.TabIndex = 2
        '
        'TxtKeisyaDo
        '
        Me.TxtKeisyaDo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtKeisyaDo.Location = New System.Drawing.Point(152, 49)
        Me.TxtKeisyaDo.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtKeisyaDo.Name = "TxtKeisyaDo"
        Me.TxtKeisyaDo.Size = New System.Drawing.Size(84, 22)
        Me.TxtKeisyaDo.TabIndex = 1
        '
        'TxtKeisyaSoku
        '
        Me.TxtKeisyaSoku.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtKeisyaSoku.Location = New System.Drawing.Point(152, 22)
        Me.TxtKeisyaSoku.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtKeisyaSoku.Name = "TxtKeisyaSoku"
        Me.TxtKeisyaSoku.Size = New System.Drawing.Size(84, 22)
        Me.TxtKeisyaSoku.TabIndex = 0
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(8, 105)
        Me.Label110.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(125, 15)
        Me.Label110.TabIndex = 4
        Me.Label110.Text = "第一隔壁しずみ(m)"
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(8, 79)
        Me.Label109.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(128, 15)
        Me.Label109.TabIndex = 3
        Me.Label109.Text = "傾斜部鉛直長さ(m)"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(8, 52)
        Me.Label108.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(77, 15)
        Me.Label108.TabIndex = 2
        Me.Label108.Text = "傾斜角(度)"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(8, 26)
        Me.Label107.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(103, 15)
        Me.Label107.TabIndex = 1
        Me.Label107.Text = "傾斜部壁厚(m)"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage13)
        Me.TabControl1.Location = New System.Drawing.Point(1172, 167)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(304, 56)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PictureBox7)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(296, 27)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "設計条件(1)"
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.Black
        Me.PictureBox7.Location = New System.Drawing.Point(292, 4)
        Me.PictureBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(540, 411)
        Me.PictureBox7.TabIndex = 20
        Me.PictureBox7.TabStop = False
        Me.PictureBox7.WaitOnLoad = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OptKtype5)
        Me.GroupBox1.Controls.Add(Me.OptKtype4)
        Me.GroupBox1.Controls.Add(Me.OptKtype3)
        Me.GroupBox1.Controls.Add(Me.OptKtype2)
        Me.GroupBox1.Controls.Add(Me.OptKtype1)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 16)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(191, 230)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ケーソン形状"
        '
        'OptKtype5
        '
        Me.OptKtype5.Location = New System.Drawing.Point(16, 182)
        Me.OptKtype5.Margin = New System.Windows.Forms.Padding(4)
        Me.OptKtype5.Name = "OptKtype5"
        Me.OptKtype5.Size = New System.Drawing.Size(167, 38)
        Me.OptKtype5.TabIndex = 4
        Me.OptKtype5.TabStop = True
        Me.OptKtype5.Text = "異形函 スリット"
        Me.OptKtype5.UseVisualStyleBackColor = True
        '
        'OptKtype4
        '
        Me.OptKtype4.Location = New System.Drawing.Point(16, 142)
        Me.OptKtype4.Margin = New System.Windows.Forms.Padding(4)
        Me.OptKtype4.Name = "OptKtype4"
        Me.OptKtype4.Size = New System.Drawing.Size(167, 38)
        Me.OptKtype4.TabIndex = 3
        Me.OptKtype4.TabStop = True
        Me.OptKtype4.Text = "異形函"
        Me.OptKtype4.UseVisualStyleBackColor = True
        '
        'OptKtype3
        '
        Me.OptKtype3.Location = New System.Drawing.Point(16, 102)
        Me.OptKtype3.Margin = New System.Windows.Forms.Padding(4)
        Me.OptKtype3.Name = "OptKtype3"
        Me.OptKtype3.Size = New System.Drawing.Size(167, 38)
        Me.OptKtype3.TabIndex = 2
        Me.OptKtype3.TabStop = True
        Me.OptKtype3.Text = "標準函 前壁傾斜型"
        Me.OptKtype3.UseVisualStyleBackColor = True
        '
        'OptKtype2
        '
        Me.OptKtype2.Location = New System.Drawing.Point(16, 62)
        Me.OptKtype2.Margin = New System.Windows.Forms.Padding(4)
        Me.OptKtype2.Name = "OptKtype2"
        Me.OptKtype2.Size = New System.Drawing.Size(167, 38)
        Me.OptKtype2.TabIndex = 1
        Me.OptKtype2.TabStop = True
        Me.OptKtype2.Text = "標準函　スリット"
        Me.OptKtype2.UseVisualStyleBackColor = True
        '
        'OptKtype1
        '
        Me.OptKtype1.Location = New System.Drawing.Point(16, 22)
        Me.OptKtype1.Margin = New System.Windows.Forms.Padding(4)
        Me.OptKtype1.Name = "OptKtype1"
        Me.OptKtype1.Size = New System.Drawing.Size(167, 38)
        Me.OptKtype1.TabIndex = 0
        Me.OptKtype1.Text = "標準函"
        Me.OptKtype1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PictureBox11)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox21)
        Me.TabPage2.Controls.Add(Me.GroupBox22)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(993, 552)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "設計条件(2)"
        '
        'PictureBox11
        '
        Me.PictureBox11.BackColor = System.Drawing.Color.Black
        Me.PictureBox11.Location = New System.Drawing.Point(516, 5)
        Me.PictureBox11.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(400, 411)
        Me.PictureBox11.TabIndex = 21
        Me.PictureBox11.TabStop = False
        Me.PictureBox11.WaitOnLoad = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtTanSWater)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TxtTanMat)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TxtTanTKon)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(211, 180)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(275, 131)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "単位体積重量(kN/m3)"
        '
        'TxtTanSWater
        '
        Me.TxtTanSWater.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtTanSWater.Location = New System.Drawing.Point(176, 94)
        Me.TxtTanSWater.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtTanSWater.Name = "TxtTanSWater"
        Me.TxtTanSWater.Size = New System.Drawing.Size(81, 22)
        Me.TxtTanSWater.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 98)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "海水"
        '
        'TxtTanMat
        '
        Me.TxtTanMat.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtTanMat.Location = New System.Drawing.Point(176, 65)
        Me.TxtTanMat.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtTanMat.Name = "TxtTanMat"
        Me.TxtTanMat.Size = New System.Drawing.Size(81, 22)
        Me.TxtTanMat.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 69)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "摩擦増大マット"
        '
        'TxtTanTKon
        '
        Me.TxtTanTKon.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtTanTKon.Location = New System.Drawing.Point(176, 35)
        Me.TxtTanTKon.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtTanTKon.Name = "TxtTanTKon"
        Me.TxtTanTKon.Size = New System.Drawing.Size(81, 22)
        Me.TxtTanTKon.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 39)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "鉄筋コンクリート"
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.TxtCalPitch)
        Me.GroupBox21.Controls.Add(Me.Label116)
        Me.GroupBox21.Controls.Add(Me.TxtSuetukeSuisin)
        Me.GroupBox21.Controls.Add(Me.TxtSuetukeLimit)
        Me.GroupBox21.Controls.Add(Me.Label114)
        Me.GroupBox21.Controls.Add(Me.Label113)
        Me.GroupBox21.Controls.Add(Me.TxtKangenLimit)
        Me.GroupBox21.Controls.Add(Me.Label112)
        Me.GroupBox21.Controls.Add(Me.TxtGCLimit)
        Me.GroupBox21.Controls.Add(Me.Label111)
        Me.GroupBox21.Location = New System.Drawing.Point(211, 8)
        Me.GroupBox21.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox21.Size = New System.Drawing.Size(275, 160)
        Me.GroupBox21.TabIndex = 1
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "安定検討(m)"
        '
        'TxtCalPitch
        '
        Me.TxtCalPitch.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtCalPitch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCalPitch.Location = New System.Drawing.Point(176, 128)
        Me.TxtCalPitch.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtCalPitch.Name = "TxtCalPitch"
        Me.TxtCalPitch.Size = New System.Drawing.Size(84, 22)
        Me.TxtCalPitch.TabIndex = 4
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(8, 131)
        Me.Label116.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(114, 15)
        Me.Label116.TabIndex = 23
        Me.Label116.Text = "バラスト計算ピッチ"
        '
        'TxtSuetukeSuisin
        '
        Me.TxtSuetukeSuisin.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSuetukeSuisin.Location = New System.Drawing.Point(176, 101)
        Me.TxtSuetukeSuisin.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSuetukeSuisin.Name = "TxtSuetukeSuisin"
        Me.TxtSuetukeSuisin.Size = New System.Drawing.Size(84, 22)
        Me.TxtSuetukeSuisin.TabIndex = 3
        '
        'TxtSuetukeLimit
        '
        Me.TxtSuetukeLimit.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSuetukeLimit.Location = New System.Drawing.Point(176, 75)
        Me.TxtSuetukeLimit.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSuetukeLimit.Name = "TxtSuetukeLimit"
        Me.TxtSuetukeLimit.Size = New System.Drawing.Size(84, 22)
        Me.TxtSuetukeLimit.TabIndex = 2
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(8, 105)
        Me.Label114.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(126, 15)
        Me.Label114.TabIndex = 20
        Me.Label114.Text = "据付時マウンド水深"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(8, 79)
        Me.Label113.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(127, 15)
        Me.Label113.TabIndex = 19
        Me.Label113.Text = "据付余裕高許容値"
        '
        'TxtKangenLimit
        '
        Me.TxtKangenLimit.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtKangenLimit.Location = New System.Drawing.Point(176, 49)
        Me.TxtKangenLimit.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtKangenLimit.Name = "TxtKangenLimit"
        Me.TxtKangenLimit.Size = New System.Drawing.Size(84, 22)
        Me.TxtKangenLimit.TabIndex = 1
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(8, 52)
        Me.Label112.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(97, 15)
        Me.Label112.TabIndex = 18
        Me.Label112.Text = "乾舷高許容値"
        '
        'TxtGCLimit
        '
        Me.TxtGCLimit.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtGCLimit.Location = New System.Drawing.Point(176, 22)
        Me.TxtGCLimit.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtGCLimit.Name = "TxtGCLimit"
        Me.TxtGCLimit.Size = New System.Drawing.Size(84, 22)
        Me.TxtGCLimit.TabIndex = 0
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(8, 26)
        Me.Label111.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(129, 15)
        Me.Label111.TabIndex = 2
        Me.Label111.Text = "G(x,y),C(x,y)許容値"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Label7)
        Me.GroupBox22.Controls.Add(Me.BtnNameKei)
        Me.GroupBox22.Controls.Add(Me.BtnNameBou)
        Me.GroupBox22.Controls.Add(Me.TxtNameRiku)
        Me.GroupBox22.Controls.Add(Me.TxtNameUmi)
        Me.GroupBox22.Controls.Add(Me.Label115)
        Me.GroupBox22.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox22.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox22.Size = New System.Drawing.Size(173, 238)
        Me.GroupBox22.TabIndex = 0
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "名称"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 88)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 15)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "陸側／港内側"
        '
        'BtnNameKei
        '
        Me.BtnNameKei.Location = New System.Drawing.Point(16, 182)
        Me.BtnNameKei.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnNameKei.Name = "BtnNameKei"
        Me.BtnNameKei.Size = New System.Drawing.Size(149, 25)
        Me.BtnNameKei.TabIndex = 4
        Me.BtnNameKei.Text = "係船岸で初期化"
        Me.BtnNameKei.UseVisualStyleBackColor = True
        '
        'BtnNameBou
        '
        Me.BtnNameBou.Location = New System.Drawing.Point(16, 150)
        Me.BtnNameBou.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnNameBou.Name = "BtnNameBou"
        Me.BtnNameBou.Size = New System.Drawing.Size(149, 25)
        Me.BtnNameBou.TabIndex = 3
        Me.BtnNameBou.Text = "防波堤で初期化"
        Me.BtnNameBou.UseVisualStyleBackColor = True
        '
        'TxtNameRiku
        '
        Me.TxtNameRiku.Location = New System.Drawing.Point(55, 106)
        Me.TxtNameRiku.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtNameRiku.MaxLength = 6
        Me.TxtNameRiku.Name = "TxtNameRiku"
        Me.TxtNameRiku.Size = New System.Drawing.Size(109, 22)
        Me.TxtNameRiku.TabIndex = 2
        '
        'TxtNameUmi
        '
        Me.TxtNameUmi.Location = New System.Drawing.Point(55, 54)
        Me.TxtNameUmi.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtNameUmi.MaxLength = 6
        Me.TxtNameUmi.Name = "TxtNameUmi"
        Me.TxtNameUmi.Size = New System.Drawing.Size(109, 22)
        Me.TxtNameUmi.TabIndex = 1
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(13, 30)
        Me.Label115.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(97, 15)
        Me.Label115.TabIndex = 0
        Me.Label115.Text = "海側／港外側"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.OptMaruNo)
        Me.GroupBox3.Controls.Add(Me.OptMaru4)
        Me.GroupBox3.Controls.Add(Me.OptMaru5)
        Me.GroupBox3.Location = New System.Drawing.Point(211, 325)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(275, 110)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "丸めの方法"
        '
        'OptMaruNo
        '
        Me.OptMaruNo.AutoSize = True
        Me.OptMaruNo.Location = New System.Drawing.Point(21, 80)
        Me.OptMaruNo.Margin = New System.Windows.Forms.Padding(4)
        Me.OptMaruNo.Name = "OptMaruNo"
        Me.OptMaruNo.Size = New System.Drawing.Size(99, 19)
        Me.OptMaruNo.TabIndex = 2
        Me.OptMaruNo.TabStop = True
        Me.OptMaruNo.Text = "丸めをしない"
        Me.OptMaruNo.UseVisualStyleBackColor = True
        '
        'OptMaru4
        '
        Me.OptMaru4.AutoSize = True
        Me.OptMaru4.Location = New System.Drawing.Point(21, 22)
        Me.OptMaru4.Margin = New System.Windows.Forms.Padding(4)
        Me.OptMaru4.Name = "OptMaru4"
        Me.OptMaru4.Size = New System.Drawing.Size(195, 19)
        Me.OptMaru4.TabIndex = 0
        Me.OptMaru4.TabStop = True
        Me.OptMaru4.Text = "四捨五入(JISの丸め規則B)"
        Me.OptMaru4.UseVisualStyleBackColor = True
        '
        'OptMaru5
        '
        Me.OptMaru5.AutoSize = True
        Me.OptMaru5.Location = New System.Drawing.Point(21, 50)
        Me.OptMaru5.Margin = New System.Windows.Forms.Padding(4)
        Me.OptMaru5.Name = "OptMaru5"
        Me.OptMaru5.Size = New System.Drawing.Size(194, 19)
        Me.OptMaru5.TabIndex = 1
        Me.OptMaru5.TabStop = True
        Me.OptMaru5.Text = "五捨五入(JISの丸め規則A)"
        Me.OptMaru5.UseVisualStyleBackColor = True
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.GroupBox25)
        Me.TabPage13.Controls.Add(Me.GroupBox24)
        Me.TabPage13.Controls.Add(Me.GroupBox17)
        Me.TabPage13.Controls.Add(Me.GroupBox9)
        Me.TabPage13.Controls.Add(Me.GroupBox15)
        Me.TabPage13.Location = New System.Drawing.Point(4, 25)
        Me.TabPage13.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(993, 552)
        Me.TabPage13.TabIndex = 2
        Me.TabPage13.Text = "バラスト"
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.Label357)
        Me.GroupBox25.Controls.Add(Me.Label356)
        Me.GroupBox25.Controls.Add(Me.Panel4)
        Me.GroupBox25.Controls.Add(Me.Panel40)
        Me.GroupBox25.Controls.Add(Me.Panel3)
        Me.GroupBox25.Controls.Add(Me.Pnl_DmyL0802)
        Me.GroupBox25.Controls.Add(Me.Pnl_Dmy0802)
        Me.GroupBox25.Controls.Add(Me.Panel組合せ名称)
        Me.GroupBox25.Controls.Add(Me.Panel1)
        Me.GroupBox25.Controls.Add(Me.Pnl_Dmy0801)
        Me.GroupBox25.Controls.Add(Me.Pnl_Dmy0800)
        Me.GroupBox25.Controls.Add(Me.Pnl_DmyL0803)
        Me.GroupBox25.Controls.Add(Me.Pnl_DmyL0804)
        Me.GroupBox25.Controls.Add(Me.Pnl_DmyL0800)
        Me.GroupBox25.Controls.Add(Me.Pnl_DmyL0801)
        Me.GroupBox25.Controls.Add(Me.AeC_GRID任意荷重)
        Me.GroupBox25.Location = New System.Drawing.Point(360, 24)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(595, 279)
        Me.GroupBox25.TabIndex = 295
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "任意重量"
        '
        'Label357
        '
        Me.Label357.AutoSize = True
        Me.Label357.ForeColor = System.Drawing.Color.Blue
        Me.Label357.Location = New System.Drawing.Point(19, 233)
        Me.Label357.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label357.Name = "Label357"
        Me.Label357.Size = New System.Drawing.Size(223, 15)
        Me.Label357.TabIndex = 301
        Me.Label357.Text = "※[○]⇔[－]をクリックで切り替えます"
        '
        'Label356
        '
        Me.Label356.AutoSize = True
        Me.Label356.ForeColor = System.Drawing.Color.Blue
        Me.Label356.Location = New System.Drawing.Point(19, 208)
        Me.Label356.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label356.Name = "Label356"
        Me.Label356.Size = New System.Drawing.Size(197, 15)
        Me.Label356.TabIndex = 300
        Me.Label356.Text = "※検討列が○の行を考慮します"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label355)
        Me.Panel4.Location = New System.Drawing.Point(469, 55)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(60, 26)
        Me.Panel4.TabIndex = 299
        '
        'Label355
        '
        Me.Label355.AutoSize = True
        Me.Label355.Location = New System.Drawing.Point(21, 5)
        Me.Label355.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label355.Name = "Label355"
        Me.Label355.Size = New System.Drawing.Size(15, 15)
        Me.Label355.TabIndex = 8
        Me.Label355.Text = "Z"
        '
        'Panel40
        '
        Me.Panel40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel40.Controls.Add(Me.Label362)
        Me.Panel40.Location = New System.Drawing.Point(18, 29)
        Me.Panel40.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(26, 52)
        Me.Panel40.TabIndex = 290
        '
        'Label362
        '
        Me.Label362.AutoSize = True
        Me.Label362.Location = New System.Drawing.Point(0, 16)
        Me.Label362.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label362.Name = "Label362"
        Me.Label362.Size = New System.Drawing.Size(25, 15)
        Me.Label362.TabIndex = 3
        Me.Label362.Text = "No"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label352)
        Me.Panel3.Location = New System.Drawing.Point(410, 55)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(60, 26)
        Me.Panel3.TabIndex = 298
        '
        'Label352
        '
        Me.Label352.AutoSize = True
        Me.Label352.Location = New System.Drawing.Point(21, 5)
        Me.Label352.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label352.Name = "Label352"
        Me.Label352.Size = New System.Drawing.Size(16, 15)
        Me.Label352.TabIndex = 8
        Me.Label352.Text = "Y"
        '
        'Pnl_DmyL0802
        '
        Me.Pnl_DmyL0802.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_DmyL0802.Controls.Add(Me.Lbl_DmyL0802)
        Me.Pnl_DmyL0802.Location = New System.Drawing.Point(18, 125)
        Me.Pnl_DmyL0802.Margin = New System.Windows.Forms.Padding(4)
        Me.Pnl_DmyL0802.Name = "Pnl_DmyL0802"
        Me.Pnl_DmyL0802.Size = New System.Drawing.Size(26, 24)
        Me.Pnl_DmyL0802.TabIndex = 280
        '
        'Lbl_DmyL0802
        '
        Me.Lbl_DmyL0802.AutoSize = True
        Me.Lbl_DmyL0802.Location = New System.Drawing.Point(11, 4)
        Me.Lbl_DmyL0802.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl_DmyL0802.Name = "Lbl_DmyL0802"
        Me.Lbl_DmyL0802.Size = New System.Drawing.Size(15, 15)
        Me.Lbl_DmyL0802.TabIndex = 22
        Me.Lbl_DmyL0802.Text = "3"
        '
        'Pnl_Dmy0802
        '
        Me.Pnl_Dmy0802.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_Dmy0802.Controls.Add(Me.Label354)
        Me.Pnl_Dmy0802.Location = New System.Drawing.Point(351, 55)
        Me.Pnl_Dmy0802.Margin = New System.Windows.Forms.Padding(4)
        Me.Pnl_Dmy0802.Name = "Pnl_Dmy0802"
        Me.Pnl_Dmy0802.Size = New System.Drawing.Size(60, 26)
        Me.Pnl_Dmy0802.TabIndex = 297
        '
        'Label354
        '
        Me.Label354.AutoSize = True
        Me.Label354.Location = New System.Drawing.Point(21, 5)
        Me.Label354.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label354.Name = "Label354"
        Me.Label354.Size = New System.Drawing.Size(16, 15)
        Me.Label354.TabIndex = 8
        Me.Label354.Text = "X"
        '
        'Panel組合せ名称
        '
        Me.Panel組合せ名称.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel組合せ名称.Controls.Add(Me.Label369)
        Me.Panel組合せ名称.Location = New System.Drawing.Point(76, 29)
        Me.Panel組合せ名称.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel組合せ名称.Name = "Panel組合せ名称"
        Me.Panel組合せ名称.Size = New System.Drawing.Size(177, 52)
        Me.Panel組合せ名称.TabIndex = 289
        '
        'Label369
        '
        Me.Label369.AutoSize = True
        Me.Label369.Location = New System.Drawing.Point(70, 16)
        Me.Label369.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label369.Name = "Label369"
        Me.Label369.Size = New System.Drawing.Size(37, 15)
        Me.Label369.TabIndex = 3
        Me.Label369.Text = "名称"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label353)
        Me.Panel1.Location = New System.Drawing.Point(351, 29)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(178, 27)
        Me.Panel1.TabIndex = 296
        '
        'Label353
        '
        Me.Label353.AutoSize = True
        Me.Label353.Location = New System.Drawing.Point(46, 5)
        Me.Label353.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label353.Name = "Label353"
        Me.Label353.Size = New System.Drawing.Size(88, 15)
        Me.Label353.TabIndex = 8
        Me.Label353.Text = "重心位置(m)"
        '
        'Pnl_Dmy0801
        '
        Me.Pnl_Dmy0801.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_Dmy0801.Controls.Add(Me.Label365)
        Me.Pnl_Dmy0801.Location = New System.Drawing.Point(252, 29)
        Me.Pnl_Dmy0801.Margin = New System.Windows.Forms.Padding(4)
        Me.Pnl_Dmy0801.Name = "Pnl_Dmy0801"
        Me.Pnl_Dmy0801.Size = New System.Drawing.Size(100, 52)
        Me.Pnl_Dmy0801.TabIndex = 269
        '
        'Label365
        '
        Me.Label365.AutoSize = True
        Me.Label365.Location = New System.Drawing.Point(20, 16)
        Me.Label365.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label365.Name = "Label365"
        Me.Label365.Size = New System.Drawing.Size(64, 15)
        Me.Label365.TabIndex = 8
        Me.Label365.Text = "重量(kN)"
        '
        'Pnl_Dmy0800
        '
        Me.Pnl_Dmy0800.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_Dmy0800.Controls.Add(Me.Lbl_Dmy0800)
        Me.Pnl_Dmy0800.Location = New System.Drawing.Point(43, 29)
        Me.Pnl_Dmy0800.Margin = New System.Windows.Forms.Padding(4)
        Me.Pnl_Dmy0800.Name = "Pnl_Dmy0800"
        Me.Pnl_Dmy0800.Size = New System.Drawing.Size(34, 52)
        Me.Pnl_Dmy0800.TabIndex = 268
        '
        'Lbl_Dmy0800
        '
        Me.Lbl_Dmy0800.Location = New System.Drawing.Point(4, 10)
        Me.Lbl_Dmy0800.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl_Dmy0800.Name = "Lbl_Dmy0800"
        Me.Lbl_Dmy0800.Size = New System.Drawing.Size(27, 35)
        Me.Lbl_Dmy0800.TabIndex = 3
        Me.Lbl_Dmy0800.Text = "検討"
        '
        'Pnl_DmyL0803
        '
        Me.Pnl_DmyL0803.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_DmyL0803.Controls.Add(Me.Lbl_DmyL0803)
        Me.Pnl_DmyL0803.Location = New System.Drawing.Point(18, 148)
        Me.Pnl_DmyL0803.Margin = New System.Windows.Forms.Padding(4)
        Me.Pnl_DmyL0803.Name = "Pnl_DmyL0803"
        Me.Pnl_DmyL0803.Size = New System.Drawing.Size(26, 24)
        Me.Pnl_DmyL0803.TabIndex = 281
        '
        'Lbl_DmyL0803
        '
        Me.Lbl_DmyL0803.AutoSize = True
        Me.Lbl_DmyL0803.Location = New System.Drawing.Point(11, 4)
        Me.Lbl_DmyL0803.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl_DmyL0803.Name = "Lbl_DmyL0803"
        Me.Lbl_DmyL0803.Size = New System.Drawing.Size(15, 15)
        Me.Lbl_DmyL0803.TabIndex = 23
        Me.Lbl_DmyL0803.Text = "4"
        '
        'Pnl_DmyL0804
        '
        Me.Pnl_DmyL0804.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_DmyL0804.Controls.Add(Me.Lbl_DmyL0804)
        Me.Pnl_DmyL0804.Location = New System.Drawing.Point(18, 171)
        Me.Pnl_DmyL0804.Margin = New System.Windows.Forms.Padding(4)
        Me.Pnl_DmyL0804.Name = "Pnl_DmyL0804"
        Me.Pnl_DmyL0804.Size = New System.Drawing.Size(26, 26)
        Me.Pnl_DmyL0804.TabIndex = 267
        '
        'Lbl_DmyL0804
        '
        Me.Lbl_DmyL0804.AutoSize = True
        Me.Lbl_DmyL0804.Location = New System.Drawing.Point(11, 4)
        Me.Lbl_DmyL0804.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl_DmyL0804.Name = "Lbl_DmyL0804"
        Me.Lbl_DmyL0804.Size = New System.Drawing.Size(15, 15)
        Me.Lbl_DmyL0804.TabIndex = 24
        Me.Lbl_DmyL0804.Text = "5"
        '
        'Pnl_DmyL0800
        '
        Me.Pnl_DmyL0800.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_DmyL0800.Controls.Add(Me.Lbl_DmyL0800)
        Me.Pnl_DmyL0800.Location = New System.Drawing.Point(18, 80)
        Me.Pnl_DmyL0800.Margin = New System.Windows.Forms.Padding(4)
        Me.Pnl_DmyL0800.Name = "Pnl_DmyL0800"
        Me.Pnl_DmyL0800.Size = New System.Drawing.Size(26, 24)
        Me.Pnl_DmyL0800.TabIndex = 277
        '
        'Lbl_DmyL0800
        '
        Me.Lbl_DmyL0800.AutoSize = True
        Me.Lbl_DmyL0800.Location = New System.Drawing.Point(11, 5)
        Me.Lbl_DmyL0800.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl_DmyL0800.Name = "Lbl_DmyL0800"
        Me.Lbl_DmyL0800.Size = New System.Drawing.Size(15, 15)
        Me.Lbl_DmyL0800.TabIndex = 20
        Me.Lbl_DmyL0800.Text = "1"
        '
        'Pnl_DmyL0801
        '
        Me.Pnl_DmyL0801.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_DmyL0801.Controls.Add(Me.Lbl_DmyL0801)
        Me.Pnl_DmyL0801.Location = New System.Drawing.Point(18, 103)
        Me.Pnl_DmyL0801.Margin = New System.Windows.Forms.Padding(4)
        Me.Pnl_DmyL0801.Name = "Pnl_DmyL0801"
        Me.Pnl_DmyL0801.Size = New System.Drawing.Size(26, 24)
        Me.Pnl_DmyL0801.TabIndex = 279
        '
        'Lbl_DmyL0801
        '
        Me.Lbl_DmyL0801.AutoSize = True
        Me.Lbl_DmyL0801.Location = New System.Drawing.Point(11, 4)
        Me.Lbl_DmyL0801.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl_DmyL0801.Name = "Lbl_DmyL0801"
        Me.Lbl_DmyL0801.Size = New System.Drawing.Size(15, 15)
        Me.Lbl_DmyL0801.TabIndex = 21
        Me.Lbl_DmyL0801.Text = "2"
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.Label359)
        Me.GroupBox24.Controls.Add(Me.Label351)
        Me.GroupBox24.Controls.Add(Me.ChkKaisuiBSw)
        Me.GroupBox24.Location = New System.Drawing.Point(24, 343)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(310, 105)
        Me.GroupBox24.TabIndex = 13
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "海水バラスト"
        '
        'Label359
        '
        Me.Label359.AutoSize = True
        Me.Label359.ForeColor = System.Drawing.Color.Blue
        Me.Label359.Location = New System.Drawing.Point(15, 75)
        Me.Label359.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label359.Name = "Label359"
        Me.Label359.Size = New System.Drawing.Size(230, 15)
        Me.Label359.TabIndex = 11
        Me.Label359.Text = "※初期バラストは入力しないでください"
        '
        'Label351
        '
        Me.Label351.AutoSize = True
        Me.Label351.ForeColor = System.Drawing.Color.Blue
        Me.Label351.Location = New System.Drawing.Point(14, 53)
        Me.Label351.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label351.Name = "Label351"
        Me.Label351.Size = New System.Drawing.Size(251, 15)
        Me.Label351.TabIndex = 9
        Me.Label351.Text = "※調整バラストの単重を10.1としてください"
        '
        'ChkKaisuiBSw
        '
        Me.ChkKaisuiBSw.AutoSize = True
        Me.ChkKaisuiBSw.Location = New System.Drawing.Point(23, 26)
        Me.ChkKaisuiBSw.Name = "ChkKaisuiBSw"
        Me.ChkKaisuiBSw.Size = New System.Drawing.Size(198, 19)
        Me.ChkKaisuiBSw.TabIndex = 0
        Me.ChkKaisuiBSw.Text = "調整バラストを海水として扱う"
        Me.ChkKaisuiBSw.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Label349)
        Me.GroupBox17.Controls.Add(Me.バラスト限界値)
        Me.GroupBox17.Controls.Add(Me.TxtBLimit)
        Me.GroupBox17.Location = New System.Drawing.Point(653, 343)
        Me.GroupBox17.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox17.Size = New System.Drawing.Size(314, 111)
        Me.GroupBox17.TabIndex = 12
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "バラスト限界値(m)"
        Me.GroupBox17.Visible = False
        '
        'Label349
        '
        Me.Label349.AutoSize = True
        Me.Label349.ForeColor = System.Drawing.Color.Red
        Me.Label349.Location = New System.Drawing.Point(10, 74)
        Me.Label349.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label349.Name = "Label349"
        Me.Label349.Size = New System.Drawing.Size(97, 15)
        Me.Label349.TabIndex = 8
        Me.Label349.Text = "※非表示項目"
        Me.Label349.Visible = False
        '
        'バラスト限界値
        '
        Me.バラスト限界値.AutoSize = True
        Me.バラスト限界値.Location = New System.Drawing.Point(8, 38)
        Me.バラスト限界値.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.バラスト限界値.Name = "バラスト限界値"
        Me.バラスト限界値.Size = New System.Drawing.Size(97, 15)
        Me.バラスト限界値.TabIndex = 2
        Me.バラスト限界値.Text = "バラスト限界値"
        '
        'TxtBLimit
        '
        Me.TxtBLimit.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtBLimit.Location = New System.Drawing.Point(164, 32)
        Me.TxtBLimit.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtBLimit.Name = "TxtBLimit"
        Me.TxtBLimit.Size = New System.Drawing.Size(59, 22)
        Me.TxtBLimit.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label44)
        Me.GroupBox9.Controls.Add(Me.ChkOsaeSw)
        Me.GroupBox9.Controls.Add(Me.Label88)
        Me.GroupBox9.Controls.Add(Me.TxtSBOsaeAtu)
        Me.GroupBox9.Location = New System.Drawing.Point(23, 192)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox9.Size = New System.Drawing.Size(311, 125)
        Me.GroupBox9.TabIndex = 11
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "バラストを押さえる部材"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(8, 92)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(274, 15)
        Me.Label44.TabIndex = 7
        Me.Label44.Text = "※バラストが存在する室すべてに反映されます"
        '
        'ChkOsaeSw
        '
        Me.ChkOsaeSw.AutoSize = True
        Me.ChkOsaeSw.Location = New System.Drawing.Point(9, 30)
        Me.ChkOsaeSw.Margin = New System.Windows.Forms.Padding(4)
        Me.ChkOsaeSw.Name = "ChkOsaeSw"
        Me.ChkOsaeSw.Size = New System.Drawing.Size(220, 19)
        Me.ChkOsaeSw.TabIndex = 0
        Me.ChkOsaeSw.Text = "バラストをコンクリート等で押さえる"
        Me.ChkOsaeSw.UseVisualStyleBackColor = True
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(8, 62)
        Me.Label88.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(177, 15)
        Me.Label88.TabIndex = 4
        Me.Label88.Text = "バラストを押さえる部材厚(m)"
        '
        'TxtSBOsaeAtu
        '
        Me.TxtSBOsaeAtu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSBOsaeAtu.Location = New System.Drawing.Point(211, 60)
        Me.TxtSBOsaeAtu.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSBOsaeAtu.Name = "TxtSBOsaeAtu"
        Me.TxtSBOsaeAtu.Size = New System.Drawing.Size(59, 22)
        Me.TxtSBOsaeAtu.TabIndex = 1
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.TxtSBBalTan)
        Me.GroupBox15.Controls.Add(Me.TxtSBOsaeTan)
        Me.GroupBox15.Controls.Add(Me.TxtFBBalTan)
        Me.GroupBox15.Controls.Add(Me.Label86)
        Me.GroupBox15.Controls.Add(Me.Label89)
        Me.GroupBox15.Controls.Add(Me.TxtFBUmeTan)
        Me.GroupBox15.Controls.Add(Me.Label85)
        Me.GroupBox15.Controls.Add(Me.Label84)
        Me.GroupBox15.Location = New System.Drawing.Point(21, 24)
        Me.GroupBox15.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox15.Size = New System.Drawing.Size(243, 152)
        Me.GroupBox15.TabIndex = 6
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "単位体積重量(kN/m3)"
        '
        'TxtSBBalTan
        '
        Me.TxtSBBalTan.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSBBalTan.Location = New System.Drawing.Point(164, 54)
        Me.TxtSBBalTan.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSBBalTan.Name = "TxtSBBalTan"
        Me.TxtSBBalTan.Size = New System.Drawing.Size(59, 22)
        Me.TxtSBBalTan.TabIndex = 1
        '
        'TxtSBOsaeTan
        '
        Me.TxtSBOsaeTan.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSBOsaeTan.Location = New System.Drawing.Point(164, 116)
        Me.TxtSBOsaeTan.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSBOsaeTan.Name = "TxtSBOsaeTan"
        Me.TxtSBOsaeTan.Size = New System.Drawing.Size(59, 22)
        Me.TxtSBOsaeTan.TabIndex = 3
        '
        'TxtFBBalTan
        '
        Me.TxtFBBalTan.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtFBBalTan.Location = New System.Drawing.Point(164, 22)
        Me.TxtFBBalTan.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtFBBalTan.Name = "TxtFBBalTan"
        Me.TxtFBBalTan.Size = New System.Drawing.Size(59, 22)
        Me.TxtFBBalTan.TabIndex = 0
        Me.TxtFBBalTan.Text = "999.999"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(8, 58)
        Me.Label86.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(82, 15)
        Me.Label86.TabIndex = 0
        Me.Label86.Text = "調整バラスト"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(8, 120)
        Me.Label89.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(141, 15)
        Me.Label89.TabIndex = 5
        Me.Label89.Text = "バラストを押さえる部材"
    End Sub

End Class
