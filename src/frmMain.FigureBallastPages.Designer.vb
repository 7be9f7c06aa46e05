Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コードエディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.TxtFBUmeTan.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtFBUmeTan.Location = New System.Drawing.Point(164, 85)
        Me.TxtFBUmeTan.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtFBUmeTan.Name = "TxtFBUmeTan"
        Me.TxtFBUmeTan.Size = New System.Drawing.Size(59, 22)
        Me.TxtFBUmeTan.TabIndex = 2
        Me.TxtFBUmeTan.Text = "22.6"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(8, 26)
        Me.Label85.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(82, 15)
        Me.Label85.TabIndex = 1
        Me.Label85.Text = "初期バラスト"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(8, 89)
        Me.Label84.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(117, 15)
        Me.Label84.TabIndex = 0
        Me.Label84.Text = "室を充填する部材"
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(121, 140)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(71, 19)
        Me.TextBox40.TabIndex = 12
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(121, 118)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(71, 19)
        Me.TextBox41.TabIndex = 11
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(198, 143)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(16, 12)
        Me.Label53.TabIndex = 10
        Me.Label53.Text = "ｍ"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(198, 121)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(16, 12)
        Me.Label54.TabIndex = 9
        Me.Label54.Text = "ｍ"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(198, 99)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(17, 12)
        Me.Label55.TabIndex = 8
        Me.Label55.Text = "度"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(16, 209)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(89, 12)
        Me.Label56.TabIndex = 7
        Me.Label56.Text = "法直方向提体幅"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(16, 187)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(91, 12)
        Me.Label57.TabIndex = 6
        Me.Label57.Text = "陸側提体幅 Ｌ２’"
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(121, 96)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(71, 19)
        Me.TextBox42.TabIndex = 5
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(16, 165)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(91, 12)
        Me.Label58.TabIndex = 4
        Me.Label58.Text = "海側提体幅 Ｌ１’"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(16, 143)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(85, 12)
        Me.Label59.TabIndex = 3
        Me.Label59.Text = "陸側提体幅 Ｌ２"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(16, 121)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(85, 12)
        Me.Label60.TabIndex = 2
        Me.Label60.Text = "海側提体幅 Ｌ１"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(16, 99)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(69, 12)
        Me.Label61.TabIndex = 1
        Me.Label61.Text = "切り取り角θ"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.RadioButton10)
        Me.GroupBox12.Controls.Add(Me.RadioButton11)
        Me.GroupBox12.Location = New System.Drawing.Point(10, 12)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(182, 71)
        Me.GroupBox12.TabIndex = 0
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "異形部の位置"
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(12, 45)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(159, 16)
        Me.RadioButton10.TabIndex = 1
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "海→陸視点で左(右図の上)"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(12, 23)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(159, 16)
        Me.RadioButton11.TabIndex = 0
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Text = "海→陸視点で右(右図の下)"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripSeparator4, Me.ToolStripButton6, Me.ToolStripSeparator6, Me.ToolStripButton7})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(2219, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "新規"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "開く"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "上書き保存"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton6.Text = "ToolStripButton6"
        Me.ToolStripButton6.ToolTipText = "帳票印刷"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton7.Text = "ToolStripButton7"
        Me.ToolStripButton7.ToolTipText = "ヘルプ"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripButton8, Me.ToolStripButton12, Me.ToolStripButton11, Me.ToolStripButton13})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 49)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(2219, 41)
        Me.ToolStrip2.TabIndex = 4
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.AutoSize = False
        Me.ToolStripButton9.CheckOnClick = True
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(58, 38)
        Me.ToolStripButton9.Text = "設計条件"
        Me.ToolStripButton9.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.AutoSize = False
        Me.ToolStripButton10.CheckOnClick = True
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(58, 38)
        Me.ToolStripButton10.Text = "　寸法　"
        Me.ToolStripButton10.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.AutoSize = False
        Me.ToolStripButton8.CheckOnClick = True
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(58, 38)
        Me.ToolStripButton8.Text = "模式図"
        Me.ToolStripButton8.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.AutoSize = False
        Me.ToolStripButton12.CheckOnClick = True
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Size = New System.Drawing.Size(78, 38)
        Me.ToolStripButton12.Text = "初期バラスト"
        Me.ToolStripButton12.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.AutoSize = False
        Me.ToolStripButton11.CheckOnClick = True
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(78, 38)
        Me.ToolStripButton11.Text = "調整バラスト"
        Me.ToolStripButton11.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.AutoSize = False
        Me.ToolStripButton13.CheckOnClick = True
        Me.ToolStripButton13.Image = CType(resources.GetObject("ToolStripButton13.Image"), System.Drawing.Image)
        Me.ToolStripButton13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Size = New System.Drawing.Size(58, 38)
        Me.ToolStripButton13.Text = "結果図"
        Me.ToolStripButton13.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 1244)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(2219, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(119, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage11)
        Me.TabControl3.Controls.Add(Me.TabPage9)
        Me.TabControl3.Controls.Add(Me.TabPage10)
        Me.TabControl3.Controls.Add(Me.TabPage8)
        Me.TabControl3.Location = New System.Drawing.Point(1141, 303)
        Me.TabControl3.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(240, 65)
        Me.TabControl3.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl3.TabIndex = 7
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.Button25)
        Me.TabPage11.Controls.Add(Me.Button38)
        Me.TabPage11.Controls.Add(Me.Button91)
        Me.TabPage11.Controls.Add(Me.PictureBox17)
        Me.TabPage11.Location = New System.Drawing.Point(4, 25)
        Me.TabPage11.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(232, 36)
        Me.TabPage11.TabIndex = 3
        Me.TabPage11.Text = "平面図"
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(4, 552)
        Me.Button25.Margin = New System.Windows.Forms.Padding(4)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(83, 26)
        Me.Button25.TabIndex = 16
        Me.Button25.Text = "全表示"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(4, 520)
        Me.Button38.Margin = New System.Windows.Forms.Padding(4)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(83, 26)
        Me.Button38.TabIndex = 15
        Me.Button38.Text = "縮小"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button91
        '
        Me.Button91.Location = New System.Drawing.Point(4, 488)
        Me.Button91.Margin = New System.Windows.Forms.Padding(4)
        Me.Button91.Name = "Button91"
        Me.Button91.Size = New System.Drawing.Size(83, 26)
        Me.Button91.TabIndex = 14
        Me.Button91.Text = "拡大"
        Me.Button91.UseVisualStyleBackColor = True
        '
        'PictureBox17
        '
        Me.PictureBox17.BackColor = System.Drawing.Color.Black
        Me.PictureBox17.Location = New System.Drawing.Point(0, 4)
        Me.PictureBox17.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(1000, 580)
        Me.PictureBox17.TabIndex = 13
        Me.PictureBox17.TabStop = False
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.Button13)
        Me.TabPage9.Controls.Add(Me.Button9)
        Me.TabPage9.Controls.Add(Me.Button8)
        Me.TabPage9.Controls.Add(Me.PictureBox2)
        Me.TabPage9.Location = New System.Drawing.Point(4, 25)
        Me.TabPage9.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage9.Size = New System.Drawing.Size(232, 36)
        Me.TabPage9.TabIndex = 1
        Me.TabPage9.Text = "平面図スリット"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(4, 552)
        Me.Button13.Margin = New System.Windows.Forms.Padding(4)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(83, 26)
        Me.Button13.TabIndex = 12
        Me.Button13.Text = "全表示"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(4, 520)
        Me.Button9.Margin = New System.Windows.Forms.Padding(4)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(83, 26)
        Me.Button9.TabIndex = 11
        Me.Button9.Text = "縮小"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(4, 488)
        Me.Button8.Margin = New System.Windows.Forms.Padding(4)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(83, 26)
        Me.Button8.TabIndex = 10
        Me.Button8.Text = "拡大"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Black
        Me.PictureBox2.Location = New System.Drawing.Point(0, 4)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(1000, 580)
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.Button14)
        Me.TabPage10.Controls.Add(Me.Button10)
        Me.TabPage10.Controls.Add(Me.Button11)
        Me.TabPage10.Controls.Add(Me.PictureBox3)
        Me.TabPage10.Location = New System.Drawing.Point(4, 25)
        Me.TabPage10.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(232, 36)
        Me.TabPage10.TabIndex = 2
        Me.TabPage10.Text = "断面図"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(4, 552)
        Me.Button14.Margin = New System.Windows.Forms.Padding(4)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(83, 26)
        Me.Button14.TabIndex = 13
        Me.Button14.Text = "全表示"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(4, 520)
        Me.Button10.Margin = New System.Windows.Forms.Padding(4)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(83, 26)
        Me.Button10.TabIndex = 11
        Me.Button10.Text = "縮小"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(4, 488)
        Me.Button11.Margin = New System.Windows.Forms.Padding(4)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(83, 26)
        Me.Button11.TabIndex = 10
        Me.Button11.Text = "拡大"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Black
        Me.PictureBox3.Location = New System.Drawing.Point(0, 4)
        Me.PictureBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(1000, 580)
        Me.PictureBox3.TabIndex = 0
        Me.PictureBox3.TabStop = False
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Button12)
        Me.TabPage8.Controls.Add(Me.Button7)
        Me.TabPage8.Controls.Add(Me.Button6)
        Me.TabPage8.Controls.Add(Me.PictureBox1)
        Me.TabPage8.Location = New System.Drawing.Point(4, 25)
        Me.TabPage8.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage8.Size = New System.Drawing.Size(232, 36)
        Me.TabPage8.TabIndex = 0
        Me.TabPage8.Text = "平面図－座標"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(4, 553)
        Me.Button12.Margin = New System.Windows.Forms.Padding(4)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(83, 26)
        Me.Button12.TabIndex = 10
        Me.Button12.Text = "全表示"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(4, 521)
        Me.Button7.Margin = New System.Windows.Forms.Padding(4)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(83, 26)
        Me.Button7.TabIndex = 9
        Me.Button7.Text = "縮小"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(4, 489)
        Me.Button6.Margin = New System.Windows.Forms.Padding(4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(83, 26)
        Me.Button6.TabIndex = 8
        Me.Button6.Text = "拡大"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(0, 4)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1000, 580)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(4, 552)
        Me.Button20.Margin = New System.Windows.Forms.Padding(4)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(83, 26)
        Me.Button20.TabIndex = 16
        Me.Button20.Text = "全表示"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(4, 520)
        Me.Button21.Margin = New System.Windows.Forms.Padding(4)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(83, 26)
        Me.Button21.TabIndex = 15
        Me.Button21.Text = "縮小"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(4, 488)
        Me.Button22.Margin = New System.Windows.Forms.Padding(4)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(83, 26)
        Me.Button22.TabIndex = 14
        Me.Button22.Text = "拡大"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage12)
        Me.TabControl4.Location = New System.Drawing.Point(1127, 372)
        Me.TabControl4.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(367, 51)
        Me.TabControl4.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl4.TabIndex = 8
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.cmbSBPitch)
        Me.TabPage12.Controls.Add(Me.LblSuetuke2)
        Me.TabPage12.Controls.Add(Me.Button33)
        Me.TabPage12.Controls.Add(Me.Button30)
        Me.TabPage12.Controls.Add(Me.Label155)
        Me.TabPage12.Controls.Add(Me.BtnAutoSB)
        Me.TabPage12.Controls.Add(Me.Button31)
        Me.TabPage12.Controls.Add(Me.LblSuetukeR2)
        Me.TabPage12.Controls.Add(Me.Button32)
        Me.TabPage12.Controls.Add(Me.BtnPlusSB)
        Me.TabPage12.Controls.Add(Me.Label156)
        Me.TabPage12.Controls.Add(Me.BtnMinusSB)
        Me.TabPage12.Controls.Add(Me.Button27)
        Me.TabPage12.Controls.Add(Me.Label154)
        Me.TabPage12.Controls.Add(Me.Button29)
        Me.TabPage12.Controls.Add(Me.Button28)
        Me.TabPage12.Controls.Add(Me.Label153)
        Me.TabPage12.Controls.Add(Me.Button34)
        Me.TabPage12.Controls.Add(Me.Label151)
        Me.TabPage12.Controls.Add(Me.Label128)
        Me.TabPage12.Controls.Add(Me.Label127)
        Me.TabPage12.Controls.Add(Me.Label150)
        Me.TabPage12.Controls.Add(Me.LblGx2)
        Me.TabPage12.Controls.Add(Me.Label125)
        Me.TabPage12.Controls.Add(Me.Label149)
        Me.TabPage12.Controls.Add(Me.LblGy2)
        Me.TabPage12.Controls.Add(Me.LblSuetukeTitle2)
        Me.TabPage12.Controls.Add(Me.Label119)
        Me.TabPage12.Controls.Add(Me.LblKangenR2)
        Me.TabPage12.Controls.Add(Me.LblCx2)
        Me.TabPage12.Controls.Add(Me.LblKangen2)
        Me.TabPage12.Controls.Add(Me.LblCy2)
        Me.TabPage12.Controls.Add(Me.Label152)
        Me.TabPage12.Controls.Add(Me.LblGCTitle2)
        Me.TabPage12.Controls.Add(Me.Label148)
        Me.TabPage12.Controls.Add(Me.Label133)
        Me.TabPage12.Controls.Add(Me.Label64)
        Me.TabPage12.Controls.Add(Me.Label147)
        Me.TabPage12.Controls.Add(Me.Label132)
        Me.TabPage12.Controls.Add(Me.TxtBaiSB)
        Me.TabPage12.Controls.Add(Me.Lbl005d2siki)
        Me.TabPage12.Controls.Add(Me.Label145)
        Me.TabPage12.Controls.Add(Me.LblGMR2)
        Me.TabPage12.Controls.Add(Me.Label144)
        Me.TabPage12.Controls.Add(Me.Label129)
        Me.TabPage12.Controls.Add(Me.Label46)
        Me.TabPage12.Controls.Add(Me.LblGM2)
        Me.TabPage12.Controls.Add(Me.Label143)
        Me.TabPage12.Controls.Add(Me.Lbl005d2)
        Me.TabPage12.Controls.Add(Me.Label141)
        Me.TabPage12.Controls.Add(Me.LblΔGC2)
        Me.TabPage12.Controls.Add(Me.Label93)
        Me.TabPage12.Controls.Add(Me.Label142)
        Me.TabPage12.Controls.Add(Me.Label103)
        Me.TabPage12.Controls.Add(Me.Label123)
        Me.TabPage12.Controls.Add(Me.LblKangenTitle2)
        Me.TabPage12.Controls.Add(Me.Label137)
        Me.TabPage12.Controls.Add(Me.Label140)
        Me.TabPage12.Controls.Add(Me.Label62)
        Me.TabPage12.Controls.Add(Me.Label121)
        Me.TabPage12.Controls.Add(Me.LblGCR2)
        Me.TabPage12.Controls.Add(Me.Label92)
        Me.TabPage12.Controls.Add(Me.Label139)
        Me.TabPage12.Controls.Add(Me.Label138)
        Me.TabPage12.Controls.Add(Me.Label135)
        Me.TabPage12.Controls.Add(Me.Label134)
        Me.TabPage12.Controls.Add(Me.Label131)
        Me.TabPage12.Controls.Add(Me.Label126)
        Me.TabPage12.Controls.Add(Me.Label124)
        Me.TabPage12.Controls.Add(Me.Label130)
        Me.TabPage12.Controls.Add(Me.Label122)
        Me.TabPage12.Controls.Add(Me.Label63)
        Me.TabPage12.Controls.Add(Me.Label120)
        Me.TabPage12.Controls.Add(Me.Label45)
        Me.TabPage12.Controls.Add(Me.PictureBox調整バラスト)
        Me.TabPage12.Location = New System.Drawing.Point(4, 25)
        Me.TabPage12.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage12.Size = New System.Drawing.Size(359, 22)
        Me.TabPage12.TabIndex = 0
        Me.TabPage12.Text = "調整バラスト"
        '
        'cmbSBPitch
        '
        Me.cmbSBPitch.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSBPitch.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbSBPitch.FormattingEnabled = True
        Me.cmbSBPitch.Items.AddRange(New Object() {"0.001", "0.01", "0.1", "1"})
        Me.cmbSBPitch.Location = New System.Drawing.Point(4, 204)
        Me.cmbSBPitch.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbSBPitch.Name = "cmbSBPitch"
        Me.cmbSBPitch.Size = New System.Drawing.Size(81, 23)
        Me.cmbSBPitch.TabIndex = 168
        '
        'LblSuetuke2
        '
        Me.LblSuetuke2.Location = New System.Drawing.Point(869, 362)
        Me.LblSuetuke2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetuke2.Name = "LblSuetuke2"
        Me.LblSuetuke2.Size = New System.Drawing.Size(69, 15)
        Me.LblSuetuke2.TabIndex = 166
        Me.LblSuetuke2.Text = "Suetuke2"
        Me.LblSuetuke2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(4, 336)
        Me.Button33.Margin = New System.Windows.Forms.Padding(4)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(83, 26)
        Me.Button33.TabIndex = 19
        Me.Button33.Text = "全削除"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(4, 552)
        Me.Button30.Margin = New System.Windows.Forms.Padding(4)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(83, 26)
        Me.Button30.TabIndex = 18
        Me.Button30.Text = "全表示"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(949, 339)
        Me.Label155.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(37, 15)
        Me.Label155.TabIndex = 164
        Me.Label155.Text = "判定"
        '
        'BtnAutoSB
        '
        Me.BtnAutoSB.Location = New System.Drawing.Point(4, 14)
        Me.BtnAutoSB.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnAutoSB.Name = "BtnAutoSB"
        Me.BtnAutoSB.Size = New System.Drawing.Size(83, 26)
        Me.BtnAutoSB.TabIndex = 9
        Me.BtnAutoSB.Text = "自動計算"
        Me.BtnAutoSB.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(4, 520)
        Me.Button31.Margin = New System.Windows.Forms.Padding(4)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(83, 26)
        Me.Button31.TabIndex = 17
        Me.Button31.Text = "縮小"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'LblSuetukeR2
        '
        Me.LblSuetukeR2.AutoSize = True
        Me.LblSuetukeR2.Location = New System.Drawing.Point(953, 362)
        Me.LblSuetukeR2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetukeR2.Name = "LblSuetukeR2"
        Me.LblSuetukeR2.Size = New System.Drawing.Size(27, 15)
        Me.LblSuetukeR2.TabIndex = 163
        Me.LblSuetukeR2.Text = "OK"
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(4, 488)
        Me.Button32.Margin = New System.Windows.Forms.Padding(4)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(83, 26)
        Me.Button32.TabIndex = 16
        Me.Button32.Text = "拡大"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'BtnPlusSB
        '
        Me.BtnPlusSB.Location = New System.Drawing.Point(4, 174)
        Me.BtnPlusSB.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnPlusSB.Name = "BtnPlusSB"
        Me.BtnPlusSB.Size = New System.Drawing.Size(35, 22)
        Me.BtnPlusSB.TabIndex = 11
        Me.BtnPlusSB.Text = "+"
        Me.BtnPlusSB.UseVisualStyleBackColor = True
        '
        'Label156
        '
        Me.Label156.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label156.Location = New System.Drawing.Point(941, 356)
        Me.Label156.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(54, 28)
        Me.Label156.TabIndex = 165
        '
        'BtnMinusSB
        '
        Me.BtnMinusSB.Location = New System.Drawing.Point(52, 174)
        Me.BtnMinusSB.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnMinusSB.Name = "BtnMinusSB"
        Me.BtnMinusSB.Size = New System.Drawing.Size(35, 22)
        Me.BtnMinusSB.TabIndex = 12
        Me.BtnMinusSB.Text = "－"
        Me.BtnMinusSB.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(4, 238)
        Me.Button27.Margin = New System.Windows.Forms.Padding(4)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(83, 26)
        Me.Button27.TabIndex = 13
        Me.Button27.Text = "全選択"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Label154
        '
        Me.Label154.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label154.Location = New System.Drawing.Point(941, 338)
        Me.Label154.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(54, 36)
        Me.Label154.TabIndex = 162
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(4, 304)
        Me.Button29.Margin = New System.Windows.Forms.Padding(4)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(83, 26)
        Me.Button29.TabIndex = 15
        Me.Button29.Text = "削除"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(4, 271)
        Me.Button28.Margin = New System.Windows.Forms.Padding(4)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(83, 26)
        Me.Button28.TabIndex = 14
        Me.Button28.Text = "全解除"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Label153
        '
        Me.Label153.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label153.Location = New System.Drawing.Point(864, 356)
        Me.Label153.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(83, 28)
        Me.Label153.TabIndex = 161
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(888, 481)
        Me.Button34.Margin = New System.Windows.Forms.Padding(4)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(107, 41)
        Me.Button34.TabIndex = 130
        Me.Button34.Text = "結果詳細"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(880, 295)
        Me.Label151.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(49, 15)
        Me.Label151.TabIndex = 159
        Me.Label151.Text = "の判定"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(737, 240)
        Me.Label128.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(14, 15)
        Me.Label128.TabIndex = 128
        Me.Label128.Text = "y"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(737, 220)
        Me.Label127.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(14, 15)
        Me.Label127.TabIndex = 127
        Me.Label127.Text = "x"
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(867, 339)
        Me.Label150.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(73, 15)
        Me.Label150.TabIndex = 158
        Me.Label150.Text = "余裕高(m)"
        '
        'LblGx2
        '
        Me.LblGx2.Location = New System.Drawing.Point(751, 220)
        Me.LblGx2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGx2.Name = "LblGx2"
        Me.LblGx2.Size = New System.Drawing.Size(49, 15)
        Me.LblGx2.TabIndex = 125
        Me.LblGx2.Text = "Gx2"
        Me.LblGx2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(820, 198)
        Me.Label125.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(38, 15)
        Me.Label125.TabIndex = 124
        Me.Label125.Text = "C(m)"
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(863, 280)
        Me.Label149.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(112, 15)
        Me.Label149.TabIndex = 157
        Me.Label149.Text = "◆据付時余裕高"
        '
        'LblGy2
        '
        Me.LblGy2.Location = New System.Drawing.Point(751, 240)
        Me.LblGy2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGy2.Name = "LblGy2"
        Me.LblGy2.Size = New System.Drawing.Size(49, 15)
        Me.LblGy2.TabIndex = 129
        Me.LblGy2.Text = "Gy2"
        Me.LblGy2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblSuetukeTitle2
        '
        Me.LblSuetukeTitle2.AutoSize = True
        Me.LblSuetukeTitle2.Location = New System.Drawing.Point(875, 312)
        Me.LblSuetukeTitle2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetukeTitle2.Name = "LblSuetukeTitle2"
        Me.LblSuetukeTitle2.Size = New System.Drawing.Size(108, 15)
        Me.LblSuetukeTitle2.TabIndex = 156
        Me.LblSuetukeTitle2.Text = "許容値(1.000m)"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(748, 198)
        Me.Label119.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(38, 15)
        Me.Label119.TabIndex = 122
        Me.Label119.Text = "G(m)"
        '
        'LblKangenR2
        '
        Me.LblKangenR2.AutoSize = True
        Me.LblKangenR2.Location = New System.Drawing.Point(811, 362)
        Me.LblKangenR2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangenR2.Name = "LblKangenR2"
        Me.LblKangenR2.Size = New System.Drawing.Size(37, 15)
        Me.LblKangenR2.TabIndex = 152
        Me.LblKangenR2.Text = "OUT"
        '
        'LblCx2
        '
        Me.LblCx2.Location = New System.Drawing.Point(820, 220)
        Me.LblCx2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCx2.Name = "LblCx2"
        Me.LblCx2.Size = New System.Drawing.Size(49, 15)
        Me.LblCx2.TabIndex = 131
        Me.LblCx2.Text = "Cx2"
        Me.LblCx2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblKangen2
        '
        Me.LblKangen2.Location = New System.Drawing.Point(741, 362)
        Me.LblKangen2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangen2.Name = "LblKangen2"
        Me.LblKangen2.Size = New System.Drawing.Size(55, 15)
        Me.LblKangen2.TabIndex = 155
        Me.LblKangen2.Text = "K2"
        Me.LblKangen2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblCy2
        '
        Me.LblCy2.Location = New System.Drawing.Point(820, 240)
        Me.LblCy2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCy2.Name = "LblCy2"
        Me.LblCy2.Size = New System.Drawing.Size(49, 15)
        Me.LblCy2.TabIndex = 132
        Me.LblCy2.Text = "Cy2"
        Me.LblCy2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label152
        '
        Me.Label152.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label152.Location = New System.Drawing.Point(864, 338)
        Me.Label152.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(83, 36)
        Me.Label152.TabIndex = 160
        '
        'LblGCTitle2
        '
        Me.LblGCTitle2.AutoSize = True
        Me.LblGCTitle2.Location = New System.Drawing.Point(824, 169)
        Me.LblGCTitle2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGCTitle2.Name = "LblGCTitle2"
        Me.LblGCTitle2.Size = New System.Drawing.Size(116, 15)
        Me.LblGCTitle2.TabIndex = 120
        Me.LblGCTitle2.Text = "許容値(0.0050m)"
        '
        'Label148
        '
        Me.Label148.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label148.Location = New System.Drawing.Point(801, 356)
        Me.Label148.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(54, 28)
        Me.Label148.TabIndex = 154
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(808, 220)
        Me.Label133.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(14, 15)
        Me.Label133.TabIndex = 136
        Me.Label133.Text = "x"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(731, 140)
        Me.Label64.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(234, 15)
        Me.Label64.TabIndex = 119
        Me.Label64.Text = "◆平面方向の安定検討(ＧとＣのずれ)"
        '
        'Label147
        '
        Me.Label147.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label147.Location = New System.Drawing.Point(733, 356)
        Me.Label147.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(78, 28)
        Me.Label147.TabIndex = 153
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(808, 240)
        Me.Label132.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(14, 15)
        Me.Label132.TabIndex = 137
        Me.Label132.Text = "y"
        '
        'TxtBaiSB
        '
        Me.TxtBaiSB.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtBaiSB.Location = New System.Drawing.Point(652, 555)
        Me.TxtBaiSB.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtBaiSB.Name = "TxtBaiSB"
        Me.TxtBaiSB.Size = New System.Drawing.Size(68, 22)
        Me.TxtBaiSB.TabIndex = 21
        Me.TxtBaiSB.Text = "100"
        '
        'Lbl005d2siki
        '
        Me.Lbl005d2siki.AutoSize = True
        Me.Lbl005d2siki.Location = New System.Drawing.Point(819, 88)
        Me.Lbl005d2siki.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl005d2siki.Name = "Lbl005d2siki"
        Me.Lbl005d2siki.Size = New System.Drawing.Size(35, 15)
        Me.Lbl005d2siki.TabIndex = 118
        Me.Lbl005d2siki.Text = "d(m)"
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(811, 339)
        Me.Label145.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(37, 15)
        Me.Label145.TabIndex = 151
        Me.Label145.Text = "判定"
        '
        'LblGMR2
        '
        Me.LblGMR2.AutoSize = True
        Me.LblGMR2.Location = New System.Drawing.Point(924, 102)
        Me.LblGMR2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGMR2.Name = "LblGMR2"
        Me.LblGMR2.Size = New System.Drawing.Size(27, 15)
        Me.LblGMR2.TabIndex = 114
        Me.LblGMR2.Text = "OK"
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Location = New System.Drawing.Point(731, 280)
        Me.Label144.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(94, 15)
        Me.Label144.TabIndex = 150
        Me.Label144.Text = "◆乾舷の判定"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(876, 198)
        Me.Label129.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(63, 15)
        Me.Label129.TabIndex = 133
        Me.Label129.Text = "ΔGC(m)"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(747, 68)
        Me.Label46.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(49, 15)
        Me.Label46.TabIndex = 87
        Me.Label46.Text = "GM(m)"
        '
        'LblGM2
        '
        Me.LblGM2.AutoSize = True
        Me.LblGM2.Location = New System.Drawing.Point(747, 102)
        Me.LblGM2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGM2.Name = "LblGM2"
        Me.LblGM2.Size = New System.Drawing.Size(50, 15)
        Me.LblGM2.TabIndex = 112
        Me.LblGM2.Text = "99.999"
        '
        'Label143
        '
        Me.Label143.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label143.Location = New System.Drawing.Point(801, 338)
        Me.Label143.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(54, 46)
        Me.Label143.TabIndex = 149
        '
        'Lbl005d2
        '
        Me.Lbl005d2.AutoSize = True
        Me.Lbl005d2.Location = New System.Drawing.Point(811, 102)
        Me.Lbl005d2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl005d2.Name = "Lbl005d2"
        Me.Lbl005d2.Size = New System.Drawing.Size(35, 15)
        Me.Lbl005d2.TabIndex = 100
        Me.Lbl005d2.Text = "d(m)"
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(741, 339)
        Me.Label141.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(58, 15)
        Me.Label141.TabIndex = 148
        Me.Label141.Text = "乾舷(m)"
        '
        'LblΔGC2
        '
        Me.LblΔGC2.AutoSize = True
        Me.LblΔGC2.Location = New System.Drawing.Point(885, 230)
        Me.LblΔGC2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblΔGC2.Name = "LblΔGC2"
        Me.LblΔGC2.Size = New System.Drawing.Size(50, 15)
        Me.LblΔGC2.TabIndex = 126
        Me.LblΔGC2.Text = "ΔCG2"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(731, 6)
        Me.Label93.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(242, 15)
        Me.Label93.TabIndex = 110
        Me.Label93.Text = "◆鉛直方向の安定検討(GM>0.05×d)"
        '
        'Label142
        '
        Me.Label142.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label142.Location = New System.Drawing.Point(733, 338)
        Me.Label142.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(78, 36)
        Me.Label142.TabIndex = 147
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(749, 34)
        Me.Label103.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(159, 15)
        Me.Label103.TabIndex = 111
        Me.Label103.Text = "G:重心、M:傾心、d:きっ水"
        '
        'Label123
        '
        Me.Label123.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label123.Location = New System.Drawing.Point(902, 86)
        Me.Label123.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(78, 36)
        Me.Label123.TabIndex = 117
        '
        'LblKangenTitle2
        '
        Me.LblKangenTitle2.AutoSize = True
        Me.LblKangenTitle2.Location = New System.Drawing.Point(736, 311)
        Me.LblKangenTitle2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangenTitle2.Name = "LblKangenTitle2"
        Me.LblKangenTitle2.Size = New System.Drawing.Size(108, 15)
        Me.LblKangenTitle2.TabIndex = 146
        Me.LblKangenTitle2.Text = "許容値(1.000m)"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(951, 198)
        Me.Label137.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(37, 15)
        Me.Label137.TabIndex = 141
        Me.Label137.Text = "判定"
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.BackColor = System.Drawing.Color.Black
        Me.Label140.ForeColor = System.Drawing.Color.White
        Me.Label140.Location = New System.Drawing.Point(568, 558)
        Me.Label140.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(72, 15)
        Me.Label140.TabIndex = 145
        Me.Label140.Text = "G,Cの倍率"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(819, 68)
        Me.Label62.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(77, 15)
        Me.Label62.TabIndex = 93
        Me.Label62.Text = "0.05×d(m)"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(924, 68)
        Me.Label121.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(37, 15)
        Me.Label121.TabIndex = 115
        Me.Label121.Text = "判定"
        '
        'LblGCR2
        '
        Me.LblGCR2.AutoSize = True
        Me.LblGCR2.Location = New System.Drawing.Point(951, 230)
        Me.LblGCR2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGCR2.Name = "LblGCR2"
        Me.LblGCR2.Size = New System.Drawing.Size(37, 15)
        Me.LblGCR2.TabIndex = 143
        Me.LblGCR2.Text = "OUT"
        '
        'Label92
        '
        Me.Label92.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label92.Location = New System.Drawing.Point(902, 66)
        Me.Label92.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(78, 36)
        Me.Label92.TabIndex = 99
        '
        'Label139
        '
        Me.Label139.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label139.Location = New System.Drawing.Point(943, 215)
        Me.Label139.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(54, 47)
        Me.Label139.TabIndex = 144
        '
        'Label138
        '
        Me.Label138.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label138.Location = New System.Drawing.Point(943, 196)
        Me.Label138.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(54, 38)
        Me.Label138.TabIndex = 142
        '
        'Label135
        '
        Me.Label135.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label135.Location = New System.Drawing.Point(871, 215)
        Me.Label135.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(83, 47)
        Me.Label135.TabIndex = 139
        '
        'Label134
        '
        Me.Label134.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label134.Location = New System.Drawing.Point(871, 196)
        Me.Label134.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(83, 38)
        Me.Label134.TabIndex = 138
        '
        'Label131
        '
        Me.Label131.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label131.Location = New System.Drawing.Point(803, 215)
        Me.Label131.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(83, 47)
        Me.Label131.TabIndex = 135
        '
        'Label126
        '
        Me.Label126.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label126.Location = New System.Drawing.Point(803, 196)
        Me.Label126.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(83, 38)
        Me.Label126.TabIndex = 123
        '
        'Label124
        '
        Me.Label124.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label124.Location = New System.Drawing.Point(733, 215)
        Me.Label124.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(78, 47)
        Me.Label124.TabIndex = 121
        '
        'Label130
        '
        Me.Label130.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label130.Location = New System.Drawing.Point(733, 196)
        Me.Label130.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(78, 27)
        Me.Label130.TabIndex = 134
        '
        'Label122
        '
        Me.Label122.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label122.Location = New System.Drawing.Point(801, 86)
        Me.Label122.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(102, 36)
        Me.Label122.TabIndex = 116
        '
        'Label63
        '
        Me.Label63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label63.Location = New System.Drawing.Point(801, 66)
        Me.Label63.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(102, 36)
        Me.Label63.TabIndex = 94
        '
        'Label120
        '
        Me.Label120.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label120.Location = New System.Drawing.Point(733, 86)
        Me.Label120.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(69, 36)
        Me.Label120.TabIndex = 113
        '
        'Label45
        '
        Me.Label45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label45.Location = New System.Drawing.Point(733, 66)
        Me.Label45.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(78, 36)
        Me.Label45.TabIndex = 86
        '
        'PictureBox調整バラスト
        '
        Me.PictureBox調整バラスト.BackColor = System.Drawing.Color.Black
        Me.PictureBox調整バラスト.Location = New System.Drawing.Point(0, 4)
        Me.PictureBox調整バラスト.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox調整バラスト.Name = "PictureBox調整バラスト"
        Me.PictureBox調整バラスト.Size = New System.Drawing.Size(725, 580)
        Me.PictureBox調整バラスト.TabIndex = 10
        Me.PictureBox調整バラスト.TabStop = False
        '
        'TabControl5
        '
        Me.TabControl5.Controls.Add(Me.TabPage14)
        Me.TabControl5.Location = New System.Drawing.Point(1036, 581)
        Me.TabControl5.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl5.Name = "TabControl5"
        Me.TabControl5.SelectedIndex = 0
        Me.TabControl5.Size = New System.Drawing.Size(345, 68)
        Me.TabControl5.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl5.TabIndex = 9
        '
        'TabPage14
        '
        Me.TabPage14.Controls.Add(Me.BtnFill)
        Me.TabPage14.Controls.Add(Me.Label440)
        Me.TabPage14.Controls.Add(Me.Label441)
        Me.TabPage14.Controls.Add(Me.LblSuetuke1)
        Me.TabPage14.Controls.Add(Me.Label400)
        Me.TabPage14.Controls.Add(Me.LblSuetukeR1)
        Me.TabPage14.Controls.Add(Me.Label402)
        Me.TabPage14.Controls.Add(Me.Label403)
        Me.TabPage14.Controls.Add(Me.Label404)
        Me.TabPage14.Controls.Add(Me.Label405)
        Me.TabPage14.Controls.Add(Me.Label406)
        Me.TabPage14.Controls.Add(Me.Label407)
        Me.TabPage14.Controls.Add(Me.Button37)
        Me.TabPage14.Controls.Add(Me.Button39)
        Me.TabPage14.Controls.Add(Me.Button40)
        Me.TabPage14.Controls.Add(Me.Button44)
        Me.TabPage14.Controls.Add(Me.Button45)
        Me.TabPage14.Controls.Add(Me.LblSuetukeTitle1)
        Me.TabPage14.Controls.Add(Me.Button36)
        Me.TabPage14.Controls.Add(Me.LblKangenR1)
        Me.TabPage14.Controls.Add(Me.Button43)
        Me.TabPage14.Controls.Add(Me.BtnMinusFB)
        Me.TabPage14.Controls.Add(Me.BtnPlusFB)
        Me.TabPage14.Controls.Add(Me.LblKangen1)
        Me.TabPage14.Controls.Add(Me.Label411)
        Me.TabPage14.Controls.Add(Me.Label412)
        Me.TabPage14.Controls.Add(Me.cmbFBPitch)
        Me.TabPage14.Controls.Add(Me.Label413)
        Me.TabPage14.Controls.Add(Me.Label414)
        Me.TabPage14.Controls.Add(Me.Label415)
        Me.TabPage14.Controls.Add(Me.Label416)
        Me.TabPage14.Controls.Add(Me.Label417)
        Me.TabPage14.Controls.Add(Me.LblKangenTitle1)
        Me.TabPage14.Controls.Add(Me.LblGCR1)
        Me.TabPage14.Controls.Add(Me.Label420)
        Me.TabPage14.Controls.Add(Me.Label421)
        Me.TabPage14.Controls.Add(Me.Label422)
        Me.TabPage14.Controls.Add(Me.LblΔGC1)
        Me.TabPage14.Controls.Add(Me.Label424)
        Me.TabPage14.Controls.Add(Me.Label425)
        Me.TabPage14.Controls.Add(Me.Label426)
        Me.TabPage14.Controls.Add(Me.Label427)
        Me.TabPage14.Controls.Add(Me.Label428)
        Me.TabPage14.Controls.Add(Me.LblCy1)
        Me.TabPage14.Controls.Add(Me.LblCx1)
        Me.TabPage14.Controls.Add(Me.Label431)
        Me.TabPage14.Controls.Add(Me.LblGy1)
        Me.TabPage14.Controls.Add(Me.LblGx1)
        Me.TabPage14.Controls.Add(Me.Label434)
        Me.TabPage14.Controls.Add(Me.Label435)
        Me.TabPage14.Controls.Add(Me.Label436)
        Me.TabPage14.Controls.Add(Me.Label437)
        Me.TabPage14.Controls.Add(Me.LblGCTitle1)
        Me.TabPage14.Controls.Add(Me.Label439)
        Me.TabPage14.Controls.Add(Me.Lbl005d1siki)
        Me.TabPage14.Controls.Add(Me.LblGMR1)
        Me.TabPage14.Controls.Add(Me.LblGM1)
        Me.TabPage14.Controls.Add(Me.Lbl005d1)
        Me.TabPage14.Controls.Add(Me.Label444)
        Me.TabPage14.Controls.Add(Me.Label445)
        Me.TabPage14.Controls.Add(Me.Label446)
        Me.TabPage14.Controls.Add(Me.Label447)
        Me.TabPage14.Controls.Add(Me.Label448)
    End Sub

End Class
