Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.TabPage14.Controls.Add(Me.Label449)
        Me.TabPage14.Controls.Add(Me.Label450)
        Me.TabPage14.Controls.Add(Me.Label451)
        Me.TabPage14.Controls.Add(Me.Label452)
        Me.TabPage14.Controls.Add(Me.Label453)
        Me.TabPage14.Controls.Add(Me.Label454)
        Me.TabPage14.Controls.Add(Me.Label455)
        Me.TabPage14.Controls.Add(Me.Label456)
        Me.TabPage14.Controls.Add(Me.Label83)
        Me.TabPage14.Controls.Add(Me.Button35)
        Me.TabPage14.Controls.Add(Me.TxtBaiFB)
        Me.TabPage14.Controls.Add(Me.PictureBox初期バラスト)
        Me.TabPage14.Location = New System.Drawing.Point(4, 25)
        Me.TabPage14.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage14.Size = New System.Drawing.Size(337, 39)
        Me.TabPage14.TabIndex = 0
        Me.TabPage14.Text = "初期バラスト"
        '
        'BtnFill
        '
        Me.BtnFill.Location = New System.Drawing.Point(4, 140)
        Me.BtnFill.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnFill.Name = "BtnFill"
        Me.BtnFill.Size = New System.Drawing.Size(83, 26)
        Me.BtnFill.TabIndex = 0
        Me.BtnFill.Text = "充填"
        Me.BtnFill.UseVisualStyleBackColor = True
        '
        'Label440
        '
        Me.Label440.AutoSize = True
        Me.Label440.Location = New System.Drawing.Point(737, 240)
        Me.Label440.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label440.Name = "Label440"
        Me.Label440.Size = New System.Drawing.Size(14, 15)
        Me.Label440.TabIndex = 243
        Me.Label440.Text = "y"
        '
        'Label441
        '
        Me.Label441.AutoSize = True
        Me.Label441.Location = New System.Drawing.Point(737, 220)
        Me.Label441.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label441.Name = "Label441"
        Me.Label441.Size = New System.Drawing.Size(14, 15)
        Me.Label441.TabIndex = 242
        Me.Label441.Text = "x"
        '
        'LblSuetuke1
        '
        Me.LblSuetuke1.Location = New System.Drawing.Point(869, 362)
        Me.LblSuetuke1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetuke1.Name = "LblSuetuke1"
        Me.LblSuetuke1.Size = New System.Drawing.Size(69, 15)
        Me.LblSuetuke1.TabIndex = 241
        Me.LblSuetuke1.Text = "Suetuke2"
        Me.LblSuetuke1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label400
        '
        Me.Label400.AutoSize = True
        Me.Label400.Location = New System.Drawing.Point(949, 339)
        Me.Label400.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label400.Name = "Label400"
        Me.Label400.Size = New System.Drawing.Size(37, 15)
        Me.Label400.TabIndex = 239
        Me.Label400.Text = "判定"
        '
        'LblSuetukeR1
        '
        Me.LblSuetukeR1.AutoSize = True
        Me.LblSuetukeR1.Location = New System.Drawing.Point(953, 362)
        Me.LblSuetukeR1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetukeR1.Name = "LblSuetukeR1"
        Me.LblSuetukeR1.Size = New System.Drawing.Size(27, 15)
        Me.LblSuetukeR1.TabIndex = 238
        Me.LblSuetukeR1.Text = "OK"
        '
        'Label402
        '
        Me.Label402.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label402.Location = New System.Drawing.Point(941, 356)
        Me.Label402.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label402.Name = "Label402"
        Me.Label402.Size = New System.Drawing.Size(54, 28)
        Me.Label402.TabIndex = 240
        '
        'Label403
        '
        Me.Label403.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label403.Location = New System.Drawing.Point(941, 338)
        Me.Label403.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label403.Name = "Label403"
        Me.Label403.Size = New System.Drawing.Size(54, 36)
        Me.Label403.TabIndex = 237
        '
        'Label404
        '
        Me.Label404.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label404.Location = New System.Drawing.Point(864, 356)
        Me.Label404.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label404.Name = "Label404"
        Me.Label404.Size = New System.Drawing.Size(83, 28)
        Me.Label404.TabIndex = 236
        '
        'Label405
        '
        Me.Label405.AutoSize = True
        Me.Label405.Location = New System.Drawing.Point(880, 295)
        Me.Label405.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label405.Name = "Label405"
        Me.Label405.Size = New System.Drawing.Size(49, 15)
        Me.Label405.TabIndex = 234
        Me.Label405.Text = "の判定"
        '
        'Label406
        '
        Me.Label406.AutoSize = True
        Me.Label406.Location = New System.Drawing.Point(867, 339)
        Me.Label406.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label406.Name = "Label406"
        Me.Label406.Size = New System.Drawing.Size(73, 15)
        Me.Label406.TabIndex = 233
        Me.Label406.Text = "余裕高(m)"
        '
        'Label407
        '
        Me.Label407.AutoSize = True
        Me.Label407.Location = New System.Drawing.Point(863, 280)
        Me.Label407.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label407.Name = "Label407"
        Me.Label407.Size = New System.Drawing.Size(112, 15)
        Me.Label407.TabIndex = 232
        Me.Label407.Text = "◆据付時余裕高"
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(4, 552)
        Me.Button37.Margin = New System.Windows.Forms.Padding(4)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(83, 26)
        Me.Button37.TabIndex = 9
        Me.Button37.Text = "全表示"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(4, 520)
        Me.Button39.Margin = New System.Windows.Forms.Padding(4)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(83, 26)
        Me.Button39.TabIndex = 8
        Me.Button39.Text = "縮小"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(4, 488)
        Me.Button40.Margin = New System.Windows.Forms.Padding(4)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(83, 26)
        Me.Button40.TabIndex = 7
        Me.Button40.Text = "拡大"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(4, 304)
        Me.Button44.Margin = New System.Windows.Forms.Padding(4)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(83, 26)
        Me.Button44.TabIndex = 6
        Me.Button44.Text = "削除"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(4, 271)
        Me.Button45.Margin = New System.Windows.Forms.Padding(4)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(83, 26)
        Me.Button45.TabIndex = 5
        Me.Button45.Text = "全解除"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'LblSuetukeTitle1
        '
        Me.LblSuetukeTitle1.AutoSize = True
        Me.LblSuetukeTitle1.Location = New System.Drawing.Point(875, 312)
        Me.LblSuetukeTitle1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetukeTitle1.Name = "LblSuetukeTitle1"
        Me.LblSuetukeTitle1.Size = New System.Drawing.Size(108, 15)
        Me.LblSuetukeTitle1.TabIndex = 231
        Me.LblSuetukeTitle1.Text = "許容値(1.000m)"
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(4, 336)
        Me.Button36.Margin = New System.Windows.Forms.Padding(4)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(83, 26)
        Me.Button36.TabIndex = 7
        Me.Button36.Text = "全削除"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'LblKangenR1
        '
        Me.LblKangenR1.AutoSize = True
        Me.LblKangenR1.Location = New System.Drawing.Point(811, 362)
        Me.LblKangenR1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangenR1.Name = "LblKangenR1"
        Me.LblKangenR1.Size = New System.Drawing.Size(37, 15)
        Me.LblKangenR1.TabIndex = 227
        Me.LblKangenR1.Text = "OUT"
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(4, 238)
        Me.Button43.Margin = New System.Windows.Forms.Padding(4)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(83, 26)
        Me.Button43.TabIndex = 4
        Me.Button43.Text = "全選択"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'BtnMinusFB
        '
        Me.BtnMinusFB.Location = New System.Drawing.Point(52, 174)
        Me.BtnMinusFB.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnMinusFB.Name = "BtnMinusFB"
        Me.BtnMinusFB.Size = New System.Drawing.Size(35, 22)
        Me.BtnMinusFB.TabIndex = 2
        Me.BtnMinusFB.Text = "－"
        Me.BtnMinusFB.UseVisualStyleBackColor = True
        '
        'BtnPlusFB
        '
        Me.BtnPlusFB.Location = New System.Drawing.Point(4, 174)
        Me.BtnPlusFB.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnPlusFB.Name = "BtnPlusFB"
        Me.BtnPlusFB.Size = New System.Drawing.Size(35, 22)
        Me.BtnPlusFB.TabIndex = 1
        Me.BtnPlusFB.Text = "+"
        Me.BtnPlusFB.UseVisualStyleBackColor = True
        '
        'LblKangen1
        '
        Me.LblKangen1.Location = New System.Drawing.Point(741, 362)
        Me.LblKangen1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangen1.Name = "LblKangen1"
        Me.LblKangen1.Size = New System.Drawing.Size(55, 15)
        Me.LblKangen1.TabIndex = 230
        Me.LblKangen1.Text = "K2"
        Me.LblKangen1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label411
        '
        Me.Label411.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label411.Location = New System.Drawing.Point(801, 356)
        Me.Label411.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label411.Name = "Label411"
        Me.Label411.Size = New System.Drawing.Size(54, 28)
        Me.Label411.TabIndex = 229
        '
        'Label412
        '
        Me.Label412.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label412.Location = New System.Drawing.Point(733, 356)
        Me.Label412.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label412.Name = "Label412"
        Me.Label412.Size = New System.Drawing.Size(78, 28)
        Me.Label412.TabIndex = 228
        '
        'cmbFBPitch
        '
        Me.cmbFBPitch.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbFBPitch.FormattingEnabled = True
        Me.cmbFBPitch.Items.AddRange(New Object() {"0.001", "0.01", "0.1", "1"})
        Me.cmbFBPitch.Location = New System.Drawing.Point(4, 204)
        Me.cmbFBPitch.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFBPitch.Name = "cmbFBPitch"
        Me.cmbFBPitch.Size = New System.Drawing.Size(81, 23)
        Me.cmbFBPitch.TabIndex = 3
        '
        'Label413
        '
        Me.Label413.AutoSize = True
        Me.Label413.Location = New System.Drawing.Point(811, 339)
        Me.Label413.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label413.Name = "Label413"
        Me.Label413.Size = New System.Drawing.Size(37, 15)
        Me.Label413.TabIndex = 226
        Me.Label413.Text = "判定"
        '
        'Label414
        '
        Me.Label414.AutoSize = True
        Me.Label414.Location = New System.Drawing.Point(731, 280)
        Me.Label414.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label414.Name = "Label414"
        Me.Label414.Size = New System.Drawing.Size(94, 15)
        Me.Label414.TabIndex = 225
        Me.Label414.Text = "◆乾舷の判定"
        '
        'Label415
        '
        Me.Label415.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label415.Location = New System.Drawing.Point(801, 338)
        Me.Label415.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label415.Name = "Label415"
        Me.Label415.Size = New System.Drawing.Size(54, 46)
        Me.Label415.TabIndex = 224
        '
        'Label416
        '
        Me.Label416.AutoSize = True
        Me.Label416.Location = New System.Drawing.Point(741, 339)
        Me.Label416.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label416.Name = "Label416"
        Me.Label416.Size = New System.Drawing.Size(58, 15)
        Me.Label416.TabIndex = 223
        Me.Label416.Text = "乾舷(m)"
        '
        'Label417
        '
        Me.Label417.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label417.Location = New System.Drawing.Point(733, 338)
        Me.Label417.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label417.Name = "Label417"
        Me.Label417.Size = New System.Drawing.Size(78, 36)
        Me.Label417.TabIndex = 222
        '
        'LblKangenTitle1
        '
        Me.LblKangenTitle1.AutoSize = True
        Me.LblKangenTitle1.Location = New System.Drawing.Point(736, 311)
        Me.LblKangenTitle1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangenTitle1.Name = "LblKangenTitle1"
        Me.LblKangenTitle1.Size = New System.Drawing.Size(108, 15)
        Me.LblKangenTitle1.TabIndex = 221
        Me.LblKangenTitle1.Text = "許容値(1.000m)"
        '
        'LblGCR1
        '
        Me.LblGCR1.AutoSize = True
        Me.LblGCR1.Location = New System.Drawing.Point(951, 230)
        Me.LblGCR1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGCR1.Name = "LblGCR1"
        Me.LblGCR1.Size = New System.Drawing.Size(37, 15)
        Me.LblGCR1.TabIndex = 219
        Me.LblGCR1.Text = "OUT"
        '
        'Label420
        '
        Me.Label420.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label420.Location = New System.Drawing.Point(943, 215)
        Me.Label420.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label420.Name = "Label420"
        Me.Label420.Size = New System.Drawing.Size(54, 47)
        Me.Label420.TabIndex = 220
        '
        'Label421
        '
        Me.Label421.AutoSize = True
        Me.Label421.Location = New System.Drawing.Point(951, 198)
        Me.Label421.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label421.Name = "Label421"
        Me.Label421.Size = New System.Drawing.Size(37, 15)
        Me.Label421.TabIndex = 217
        Me.Label421.Text = "判定"
        '
        'Label422
        '
        Me.Label422.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label422.Location = New System.Drawing.Point(943, 196)
        Me.Label422.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label422.Name = "Label422"
        Me.Label422.Size = New System.Drawing.Size(54, 38)
        Me.Label422.TabIndex = 218
        '
        'LblΔGC1
        '
        Me.LblΔGC1.AutoSize = True
        Me.LblΔGC1.Location = New System.Drawing.Point(885, 230)
        Me.LblΔGC1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblΔGC1.Name = "LblΔGC1"
        Me.LblΔGC1.Size = New System.Drawing.Size(50, 15)
        Me.LblΔGC1.TabIndex = 206
        Me.LblΔGC1.Text = "ΔCG2"
        '
        'Label424
        '
        Me.Label424.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label424.Location = New System.Drawing.Point(871, 215)
        Me.Label424.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label424.Name = "Label424"
        Me.Label424.Size = New System.Drawing.Size(83, 47)
        Me.Label424.TabIndex = 216
        '
        'Label425
        '
        Me.Label425.AutoSize = True
        Me.Label425.Location = New System.Drawing.Point(876, 198)
        Me.Label425.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label425.Name = "Label425"
        Me.Label425.Size = New System.Drawing.Size(63, 15)
        Me.Label425.TabIndex = 210
        Me.Label425.Text = "ΔGC(m)"
        '
        'Label426
        '
        Me.Label426.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label426.Location = New System.Drawing.Point(871, 196)
        Me.Label426.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label426.Name = "Label426"
        Me.Label426.Size = New System.Drawing.Size(83, 38)
        Me.Label426.TabIndex = 215
        '
        'Label427
        '
        Me.Label427.AutoSize = True
        Me.Label427.Location = New System.Drawing.Point(808, 240)
        Me.Label427.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label427.Name = "Label427"
        Me.Label427.Size = New System.Drawing.Size(14, 15)
        Me.Label427.TabIndex = 214
        Me.Label427.Text = "y"
        '
        'Label428
        '
        Me.Label428.AutoSize = True
        Me.Label428.Location = New System.Drawing.Point(808, 220)
        Me.Label428.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label428.Name = "Label428"
        Me.Label428.Size = New System.Drawing.Size(14, 15)
        Me.Label428.TabIndex = 213
        Me.Label428.Text = "x"
        '
        'LblCy1
        '
        Me.LblCy1.Location = New System.Drawing.Point(820, 240)
        Me.LblCy1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCy1.Name = "LblCy1"
        Me.LblCy1.Size = New System.Drawing.Size(49, 15)
        Me.LblCy1.TabIndex = 209
        Me.LblCy1.Text = "Cy2"
        Me.LblCy1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblCx1
        '
        Me.LblCx1.Location = New System.Drawing.Point(820, 220)
        Me.LblCx1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCx1.Name = "LblCx1"
        Me.LblCx1.Size = New System.Drawing.Size(49, 15)
        Me.LblCx1.TabIndex = 208
        Me.LblCx1.Text = "Cx2"
        Me.LblCx1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label431
        '
        Me.Label431.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label431.Location = New System.Drawing.Point(803, 215)
        Me.Label431.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label431.Name = "Label431"
        Me.Label431.Size = New System.Drawing.Size(83, 47)
        Me.Label431.TabIndex = 212
        '
        'LblGy1
        '
        Me.LblGy1.Location = New System.Drawing.Point(751, 240)
        Me.LblGy1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGy1.Name = "LblGy1"
        Me.LblGy1.Size = New System.Drawing.Size(49, 15)
        Me.LblGy1.TabIndex = 207
        Me.LblGy1.Text = "Gy2"
        Me.LblGy1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblGx1
        '
        Me.LblGx1.Location = New System.Drawing.Point(751, 220)
        Me.LblGx1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGx1.Name = "LblGx1"
        Me.LblGx1.Size = New System.Drawing.Size(49, 15)
        Me.LblGx1.TabIndex = 205
        Me.LblGx1.Text = "Gx2"
        Me.LblGx1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label434
        '
        Me.Label434.AutoSize = True
        Me.Label434.Location = New System.Drawing.Point(820, 198)
        Me.Label434.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label434.Name = "Label434"
        Me.Label434.Size = New System.Drawing.Size(38, 15)
        Me.Label434.TabIndex = 204
        Me.Label434.Text = "C(m)"
        '
        'Label435
        '
        Me.Label435.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label435.Location = New System.Drawing.Point(803, 196)
        Me.Label435.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label435.Name = "Label435"
        Me.Label435.Size = New System.Drawing.Size(83, 38)
        Me.Label435.TabIndex = 203
        '
        'Label436
        '
        Me.Label436.AutoSize = True
        Me.Label436.Location = New System.Drawing.Point(748, 198)
        Me.Label436.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label436.Name = "Label436"
        Me.Label436.Size = New System.Drawing.Size(38, 15)
        Me.Label436.TabIndex = 202
        Me.Label436.Text = "G(m)"
        '
        'Label437
        '
        Me.Label437.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label437.Location = New System.Drawing.Point(733, 215)
        Me.Label437.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label437.Name = "Label437"
        Me.Label437.Size = New System.Drawing.Size(78, 47)
        Me.Label437.TabIndex = 201
        '
        'LblGCTitle1
        '
        Me.LblGCTitle1.AutoSize = True
        Me.LblGCTitle1.Location = New System.Drawing.Point(824, 169)
        Me.LblGCTitle1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGCTitle1.Name = "LblGCTitle1"
        Me.LblGCTitle1.Size = New System.Drawing.Size(116, 15)
        Me.LblGCTitle1.TabIndex = 200
        Me.LblGCTitle1.Text = "許容値(0.0050m)"
        '
        'Label439
        '
        Me.Label439.AutoSize = True
        Me.Label439.Location = New System.Drawing.Point(731, 140)
        Me.Label439.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label439.Name = "Label439"
        Me.Label439.Size = New System.Drawing.Size(234, 15)
        Me.Label439.TabIndex = 199
        Me.Label439.Text = "◆平面方向の安定検討(ＧとＣのずれ)"
        '
        'Lbl005d1siki
        '
        Me.Lbl005d1siki.AutoSize = True
        Me.Lbl005d1siki.Location = New System.Drawing.Point(819, 88)
        Me.Lbl005d1siki.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl005d1siki.Name = "Lbl005d1siki"
        Me.Lbl005d1siki.Size = New System.Drawing.Size(35, 15)
        Me.Lbl005d1siki.TabIndex = 198
        Me.Lbl005d1siki.Text = "d(m)"
        '
        'LblGMR1
        '
        Me.LblGMR1.AutoSize = True
        Me.LblGMR1.Location = New System.Drawing.Point(924, 102)
        Me.LblGMR1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGMR1.Name = "LblGMR1"
        Me.LblGMR1.Size = New System.Drawing.Size(27, 15)
        Me.LblGMR1.TabIndex = 194
        Me.LblGMR1.Text = "OK"
        '
        'LblGM1
        '
        Me.LblGM1.AutoSize = True
        Me.LblGM1.Location = New System.Drawing.Point(747, 102)
        Me.LblGM1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGM1.Name = "LblGM1"
        Me.LblGM1.Size = New System.Drawing.Size(50, 15)
        Me.LblGM1.TabIndex = 192
        Me.LblGM1.Text = "99.999"
        '
        'Lbl005d1
        '
        Me.Lbl005d1.AutoSize = True
        Me.Lbl005d1.Location = New System.Drawing.Point(811, 102)
        Me.Lbl005d1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl005d1.Name = "Lbl005d1"
        Me.Lbl005d1.Size = New System.Drawing.Size(35, 15)
        Me.Lbl005d1.TabIndex = 189
        Me.Lbl005d1.Text = "d(m)"
        '
        'Label444
        '
        Me.Label444.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label444.Location = New System.Drawing.Point(733, 86)
        Me.Label444.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label444.Name = "Label444"
        Me.Label444.Size = New System.Drawing.Size(69, 36)
        Me.Label444.TabIndex = 193
        '
        'Label445
        '
        Me.Label445.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label445.Location = New System.Drawing.Point(902, 86)
        Me.Label445.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label445.Name = "Label445"
        Me.Label445.Size = New System.Drawing.Size(78, 36)
        Me.Label445.TabIndex = 197
        '
        'Label446
        '
        Me.Label446.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label446.Location = New System.Drawing.Point(801, 86)
        Me.Label446.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label446.Name = "Label446"
        Me.Label446.Size = New System.Drawing.Size(102, 36)
        Me.Label446.TabIndex = 196
        '
        'Label447
        '
        Me.Label447.AutoSize = True
        Me.Label447.Location = New System.Drawing.Point(924, 68)
        Me.Label447.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label447.Name = "Label447"
        Me.Label447.Size = New System.Drawing.Size(37, 15)
        Me.Label447.TabIndex = 195
        Me.Label447.Text = "判定"
        '
        'Label448
        '
        Me.Label448.AutoSize = True
        Me.Label448.Location = New System.Drawing.Point(819, 68)
        Me.Label448.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label448.Name = "Label448"
        Me.Label448.Size = New System.Drawing.Size(77, 15)
        Me.Label448.TabIndex = 186
        Me.Label448.Text = "0.05×d(m)"
        '
        'Label449
        '
        Me.Label449.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label449.Location = New System.Drawing.Point(801, 66)
        Me.Label449.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label449.Name = "Label449"
        Me.Label449.Size = New System.Drawing.Size(102, 36)
        Me.Label449.TabIndex = 187
        '
        'Label450
        '
        Me.Label450.AutoSize = True
        Me.Label450.Location = New System.Drawing.Point(749, 34)
        Me.Label450.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label450.Name = "Label450"
        Me.Label450.Size = New System.Drawing.Size(159, 15)
        Me.Label450.TabIndex = 191
        Me.Label450.Text = "G:重心、M:傾心、d:きっ水"
        '
        'Label451
        '
        Me.Label451.AutoSize = True
        Me.Label451.Location = New System.Drawing.Point(731, 6)
        Me.Label451.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label451.Name = "Label451"
        Me.Label451.Size = New System.Drawing.Size(242, 15)
        Me.Label451.TabIndex = 190
        Me.Label451.Text = "◆鉛直方向の安定検討(GM>0.05×d)"
        '
        'Label452
        '
        Me.Label452.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label452.Location = New System.Drawing.Point(902, 66)
        Me.Label452.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label452.Name = "Label452"
        Me.Label452.Size = New System.Drawing.Size(78, 36)
        Me.Label452.TabIndex = 188
        '
        'Label453
        '
        Me.Label453.AutoSize = True
        Me.Label453.Location = New System.Drawing.Point(747, 68)
        Me.Label453.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label453.Name = "Label453"
        Me.Label453.Size = New System.Drawing.Size(49, 15)
        Me.Label453.TabIndex = 185
        Me.Label453.Text = "GM(m)"
        '
        'Label454
        '
        Me.Label454.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label454.Location = New System.Drawing.Point(733, 66)
        Me.Label454.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label454.Name = "Label454"
        Me.Label454.Size = New System.Drawing.Size(78, 36)
        Me.Label454.TabIndex = 184
        '
        'Label455
        '
        Me.Label455.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label455.Location = New System.Drawing.Point(733, 196)
        Me.Label455.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label455.Name = "Label455"
        Me.Label455.Size = New System.Drawing.Size(78, 27)
        Me.Label455.TabIndex = 211
        '
        'Label456
        '
        Me.Label456.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label456.Location = New System.Drawing.Point(864, 338)
        Me.Label456.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label456.Name = "Label456"
        Me.Label456.Size = New System.Drawing.Size(83, 36)
        Me.Label456.TabIndex = 235
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.Black
        Me.Label83.ForeColor = System.Drawing.Color.White
        Me.Label83.Location = New System.Drawing.Point(568, 558)
        Me.Label83.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(72, 15)
        Me.Label83.TabIndex = 182
        Me.Label83.Text = "G,Cの倍率"
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(888, 481)
        Me.Button35.Margin = New System.Windows.Forms.Padding(4)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(107, 41)
        Me.Button35.TabIndex = 181
        Me.Button35.Text = "結果詳細"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'TxtBaiFB
        '
        Me.TxtBaiFB.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtBaiFB.Location = New System.Drawing.Point(652, 555)
        Me.TxtBaiFB.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtBaiFB.Name = "TxtBaiFB"
        Me.TxtBaiFB.Size = New System.Drawing.Size(68, 22)
        Me.TxtBaiFB.TabIndex = 180
        Me.TxtBaiFB.Text = "100"
        '
        'PictureBox初期バラスト
        '
        Me.PictureBox初期バラスト.BackColor = System.Drawing.Color.Black
        Me.PictureBox初期バラスト.Location = New System.Drawing.Point(0, 4)
        Me.PictureBox初期バラスト.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox初期バラスト.Name = "PictureBox初期バラスト"
        Me.PictureBox初期バラスト.Size = New System.Drawing.Size(725, 580)
        Me.PictureBox初期バラスト.TabIndex = 170
        Me.PictureBox初期バラスト.TabStop = False
        '
        'TabControl6
        '
        Me.TabControl6.Controls.Add(Me.TabPage16)
        Me.TabControl6.Location = New System.Drawing.Point(1156, 247)
        Me.TabControl6.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl6.Name = "TabControl6"
        Me.TabControl6.SelectedIndex = 0
        Me.TabControl6.Size = New System.Drawing.Size(203, 54)
        Me.TabControl6.TabIndex = 10
        '
        'TabPage16
        '
        Me.TabPage16.Controls.Add(Me.Button22)
        Me.TabPage16.Controls.Add(Me.Button21)
        Me.TabPage16.Controls.Add(Me.Button20)
        Me.TabPage16.Controls.Add(Me.PictureBox4)
        Me.TabPage16.Location = New System.Drawing.Point(4, 25)
        Me.TabPage16.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage16.Size = New System.Drawing.Size(195, 25)
        Me.TabPage16.TabIndex = 0
        Me.TabPage16.Text = "安定検討結果図"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Black
        Me.PictureBox4.Location = New System.Drawing.Point(0, 4)
        Me.PictureBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(1000, 580)
        Me.PictureBox4.TabIndex = 1
        Me.PictureBox4.TabStop = False
        '
        'Label136
        '
        Me.Label136.Location = New System.Drawing.Point(106, 299)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(52, 12)
        Me.Label136.TabIndex = 166
        Me.Label136.Text = "Suetuke2"
        Me.Label136.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(166, 280)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(29, 12)
        Me.Label146.TabIndex = 164
        Me.Label146.Text = "判定"
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(169, 299)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(20, 12)
        Me.Label157.TabIndex = 163
        Me.Label157.Text = "OK"
        '
        'Label158
        '
        Me.Label158.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label158.Location = New System.Drawing.Point(160, 294)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(41, 23)
        Me.Label158.TabIndex = 165
        '
        'Label159
        '
        Me.Label159.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label159.Location = New System.Drawing.Point(160, 279)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(41, 29)
        Me.Label159.TabIndex = 162
        '
        'Label160
        '
        Me.Label160.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label160.Location = New System.Drawing.Point(102, 294)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(63, 23)
        Me.Label160.TabIndex = 161
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(114, 245)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(39, 12)
        Me.Label161.TabIndex = 159
        Me.Label161.Text = "の判定"
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(104, 280)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(58, 12)
        Me.Label162.TabIndex = 158
        Me.Label162.Text = "余裕高(m)"
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Location = New System.Drawing.Point(101, 233)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(89, 12)
        Me.Label163.TabIndex = 157
        Me.Label163.Text = "◆据付時余裕高"
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Location = New System.Drawing.Point(110, 259)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(84, 12)
        Me.Label164.TabIndex = 156
        Me.Label164.Text = "許容値(1.000m)"
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Location = New System.Drawing.Point(62, 299)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(28, 12)
        Me.Label165.TabIndex = 152
        Me.Label165.Text = "OUT"
        '
        'Label166
        '
        Me.Label166.Location = New System.Drawing.Point(10, 299)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(41, 12)
        Me.Label166.TabIndex = 155
        Me.Label166.Text = "K2"
        Me.Label166.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label167
        '
        Me.Label167.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label167.Location = New System.Drawing.Point(55, 294)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(41, 23)
        Me.Label167.TabIndex = 154
        '
        'Label168
        '
        Me.Label168.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label168.Location = New System.Drawing.Point(4, 294)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(59, 23)
        Me.Label168.TabIndex = 153
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(62, 280)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(29, 12)
        Me.Label169.TabIndex = 151
        Me.Label169.Text = "判定"
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.Location = New System.Drawing.Point(3, 233)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(75, 12)
        Me.Label170.TabIndex = 150
        Me.Label170.Text = "◆乾舷の判定"
        '
        'Label171
        '
        Me.Label171.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label171.Location = New System.Drawing.Point(55, 279)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(41, 38)
        Me.Label171.TabIndex = 149
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.Location = New System.Drawing.Point(10, 280)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(46, 12)
        Me.Label172.TabIndex = 148
        Me.Label172.Text = "乾舷(m)"
        '
        'Label173
        '
        Me.Label173.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label173.Location = New System.Drawing.Point(4, 279)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(59, 29)
        Me.Label173.TabIndex = 147
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Location = New System.Drawing.Point(6, 258)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(84, 12)
        Me.Label174.TabIndex = 146
        Me.Label174.Text = "許容値(1.000m)"
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.Location = New System.Drawing.Point(166, 193)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(28, 12)
        Me.Label175.TabIndex = 143
        Me.Label175.Text = "OUT"
        '
        'Label176
        '
        Me.Label176.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label176.Location = New System.Drawing.Point(160, 181)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(41, 38)
        Me.Label176.TabIndex = 144
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(166, 167)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(29, 12)
        Me.Label177.TabIndex = 141
        Me.Label177.Text = "判定"
        '
        'Label178
        '
        Me.Label178.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label178.Location = New System.Drawing.Point(160, 166)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(41, 31)
        Me.Label178.TabIndex = 142
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.Location = New System.Drawing.Point(117, 193)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(39, 12)
        Me.Label179.TabIndex = 126
        Me.Label179.Text = "ΔCG2"
        '
        'Label180
        '
        Me.Label180.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label180.Location = New System.Drawing.Point(106, 181)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(63, 38)
        Me.Label180.TabIndex = 139
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Location = New System.Drawing.Point(110, 167)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(50, 12)
        Me.Label181.TabIndex = 133
        Me.Label181.Text = "ΔGC(m)"
        '
        'Label182
        '
        Me.Label182.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label182.Location = New System.Drawing.Point(106, 166)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(63, 31)
        Me.Label182.TabIndex = 138
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Location = New System.Drawing.Point(59, 201)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(11, 12)
        Me.Label183.TabIndex = 137
        Me.Label183.Text = "y"
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Location = New System.Drawing.Point(59, 185)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(11, 12)
        Me.Label184.TabIndex = 136
        Me.Label184.Text = "x"
        '
        'Label185
        '
        Me.Label185.Location = New System.Drawing.Point(68, 201)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(37, 12)
        Me.Label185.TabIndex = 132
        Me.Label185.Text = "Cy2"
        Me.Label185.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label186
        '
        Me.Label186.Location = New System.Drawing.Point(68, 185)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(37, 12)
        Me.Label186.TabIndex = 131
        Me.Label186.Text = "Cx2"
        Me.Label186.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label187
        '
        Me.Label187.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label187.Location = New System.Drawing.Point(55, 181)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(63, 38)
        Me.Label187.TabIndex = 135
        '
        'Label188
        '
        Me.Label188.AutoSize = True
        Me.Label188.Location = New System.Drawing.Point(14, 167)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(30, 12)
        Me.Label188.TabIndex = 122
        Me.Label188.Text = "G(m)"
        '
        'Label189
        '
        Me.Label189.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label189.Location = New System.Drawing.Point(3, 181)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(59, 38)
        Me.Label189.TabIndex = 121
        '
        'Label190
        '
        Me.Label190.AutoSize = True
        Me.Label190.Location = New System.Drawing.Point(71, 144)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(90, 12)
        Me.Label190.TabIndex = 120
        Me.Label190.Text = "許容値(0.0050m)"
        '
        'Label191
        '
        Me.Label191.AutoSize = True
        Me.Label191.Location = New System.Drawing.Point(1, 121)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(188, 12)
        Me.Label191.TabIndex = 119
        Me.Label191.Text = "◆平面方向の安定検討(ＧとＣのずれ)"
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Location = New System.Drawing.Point(68, 79)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(28, 12)
        Me.Label192.TabIndex = 118
        Me.Label192.Text = "d(m)"
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.Location = New System.Drawing.Point(147, 91)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(20, 12)
        Me.Label193.TabIndex = 114
        Me.Label193.Text = "OK"
        '
        'Label194
        '
        Me.Label194.Location = New System.Drawing.Point(16, 201)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(37, 12)
        Me.Label194.TabIndex = 129
        Me.Label194.Text = "Gy2"
        Me.Label194.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label195
        '
        Me.Label195.Location = New System.Drawing.Point(16, 185)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(37, 12)
        Me.Label195.TabIndex = 125
        Me.Label195.Text = "Gx2"
        Me.Label195.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"0.001", "0.01", "0.1"})
        Me.ComboBox2.Location = New System.Drawing.Point(302, 396)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(48, 20)
        Me.ComboBox2.TabIndex = 168
        '
        'Label196
        '
        Me.Label196.AutoSize = True
        Me.Label196.Location = New System.Drawing.Point(82, 371)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(57, 12)
        Me.Label196.TabIndex = 145
        Me.Label196.Text = "G,Cの倍率"
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.Location = New System.Drawing.Point(6, 201)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(11, 12)
        Me.Label197.TabIndex = 128
        Me.Label197.Text = "y"
        '
        'Label198
        '
        Me.Label198.AutoSize = True
        Me.Label198.Location = New System.Drawing.Point(6, 185)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(11, 12)
        Me.Label198.TabIndex = 127
        Me.Label198.Text = "x"
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(131, 394)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(66, 20)
        Me.Button46.TabIndex = 130
        Me.Button46.Text = "結果詳細"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Label199
        '
        Me.Label199.AutoSize = True
        Me.Label199.Location = New System.Drawing.Point(68, 167)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(30, 12)
        Me.Label199.TabIndex = 124
        Me.Label199.Text = "C(m)"
        '
        'Label200
        '
        Me.Label200.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label200.Location = New System.Drawing.Point(55, 166)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(63, 31)
        Me.Label200.TabIndex = 123
        '
        'Label201
        '
        Me.Label201.AutoSize = True
        Me.Label201.Location = New System.Drawing.Point(14, 91)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(37, 12)
        Me.Label201.TabIndex = 112
        Me.Label201.Text = "99.999"
        '
        'Label202
        '
        Me.Label202.AutoSize = True
        Me.Label202.Location = New System.Drawing.Point(62, 91)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(28, 12)
        Me.Label202.TabIndex = 100
        Me.Label202.Text = "d(m)"
        '
        'Label203
        '
        Me.Label203.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label203.Location = New System.Drawing.Point(4, 78)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(52, 29)
        Me.Label203.TabIndex = 113
        '
        'Label204
        '
        Me.Label204.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label204.Location = New System.Drawing.Point(131, 78)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(59, 29)
        Me.Label204.TabIndex = 117
        '
        'Label205
        '
        Me.Label205.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label205.Location = New System.Drawing.Point(55, 78)
        Me.Label205.Name = "Label205"
        Me.Label205.Size = New System.Drawing.Size(77, 29)
        Me.Label205.TabIndex = 116
        '
        'Label206
        '
        Me.Label206.AutoSize = True
        Me.Label206.Location = New System.Drawing.Point(147, 63)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(29, 12)
        Me.Label206.TabIndex = 115
        Me.Label206.Text = "判定"
        '
        'Label207
        '
        Me.Label207.AutoSize = True
        Me.Label207.Location = New System.Drawing.Point(68, 63)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(60, 12)
        Me.Label207.TabIndex = 93
        Me.Label207.Text = "0.05×d(m)"
        '
        'Label208
        '
        Me.Label208.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label208.Location = New System.Drawing.Point(55, 62)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(77, 29)
        Me.Label208.TabIndex = 94
        '
        'Label209
        '
        Me.Label209.AutoSize = True
        Me.Label209.Location = New System.Drawing.Point(16, 36)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(127, 12)
        Me.Label209.TabIndex = 111
        Me.Label209.Text = "G:重心、M:傾心、d:きっ水"
        '
        'Label210
        '
        Me.Label210.AutoSize = True
        Me.Label210.Location = New System.Drawing.Point(2, 14)
        Me.Label210.Name = "Label210"
        Me.Label210.Size = New System.Drawing.Size(192, 12)
        Me.Label210.TabIndex = 110
        Me.Label210.Text = "◆鉛直方向の安定検討(GM>0.05×d)"
        '
        'Label211
        '
        Me.Label211.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label211.Location = New System.Drawing.Point(131, 62)
        Me.Label211.Name = "Label211"
        Me.Label211.Size = New System.Drawing.Size(59, 29)
        Me.Label211.TabIndex = 99
        '
        'Label212
        '
        Me.Label212.AutoSize = True
        Me.Label212.Location = New System.Drawing.Point(14, 63)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(39, 12)
        Me.Label212.TabIndex = 87
        Me.Label212.Text = "GM(m)"
        '
        'Label213
        '
        Me.Label213.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label213.Location = New System.Drawing.Point(4, 62)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(59, 29)
        Me.Label213.TabIndex = 86
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(145, 369)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(52, 19)
        Me.TextBox2.TabIndex = 21
        Me.TextBox2.Text = "100"
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(47, 542)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(38, 22)
        Me.Button47.TabIndex = 6
        Me.Button47.Text = "Del"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(603, 396)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(64, 18)
        Me.Button48.TabIndex = 19
        Me.Button48.Text = "AllDelete"
        Me.Button48.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(43, 570)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(75, 21)
        Me.Button49.TabIndex = 10
        Me.Button49.Text = "安定計算"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(717, 389)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(56, 27)
        Me.Button50.TabIndex = 18
        Me.Button50.Text = "全表示"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(213, 395)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(80, 21)
        Me.Button51.TabIndex = 9
        Me.Button51.Text = "バラスト計算"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(47, 515)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(23, 21)
        Me.Button52.TabIndex = 5
        Me.Button52.Text = "－"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'Button53
        '
        Me.Button53.Location = New System.Drawing.Point(717, 355)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(56, 28)
        Me.Button53.TabIndex = 17
        Me.Button53.Text = "縮小"
        Me.Button53.UseVisualStyleBackColor = True
        '
        'Button54
        '
        Me.Button54.Location = New System.Drawing.Point(717, 320)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(56, 28)
        Me.Button54.TabIndex = 16
        Me.Button54.Text = "拡大"
        Me.Button54.UseVisualStyleBackColor = True
        '
        'Button55
        '
        Me.Button55.Location = New System.Drawing.Point(47, 487)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(23, 21)
        Me.Button55.TabIndex = 4
        Me.Button55.Text = "+"
        Me.Button55.UseVisualStyleBackColor = True
        '
        'Button56
        '
        Me.Button56.Location = New System.Drawing.Point(356, 396)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(21, 18)
        Me.Button56.TabIndex = 11
        Me.Button56.Text = "+"
        Me.Button56.UseVisualStyleBackColor = True
        '
        'Button57
        '
        Me.Button57.Location = New System.Drawing.Point(383, 396)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(21, 18)
        Me.Button57.TabIndex = 12
        Me.Button57.Text = "－"
        Me.Button57.UseVisualStyleBackColor = True
        '
        'Button58
        '
        Me.Button58.Location = New System.Drawing.Point(410, 396)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(61, 18)
        Me.Button58.TabIndex = 13
        Me.Button58.Text = "AllSelect"
        Me.Button58.UseVisualStyleBackColor = True
        '
        'Button59
        '
        Me.Button59.Location = New System.Drawing.Point(549, 396)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(48, 18)
        Me.Button59.TabIndex = 15
        Me.Button59.Text = "Delete"
        Me.Button59.UseVisualStyleBackColor = True
        '
        'Button60
        '
        Me.Button60.Location = New System.Drawing.Point(477, 396)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(57, 18)
        Me.Button60.TabIndex = 14
        Me.Button60.Text = "AllClear"
        Me.Button60.UseVisualStyleBackColor = True
        '
        'Label214
        '
        Me.Label214.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label214.Location = New System.Drawing.Point(3, 166)
        Me.Label214.Name = "Label214"
        Me.Label214.Size = New System.Drawing.Size(59, 22)
        Me.Label214.TabIndex = 134
        '
        'Label215
        '
        Me.Label215.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label215.Location = New System.Drawing.Point(102, 279)
        Me.Label215.Name = "Label215"
        Me.Label215.Size = New System.Drawing.Size(63, 29)
        Me.Label215.TabIndex = 160
        '
        'Label216
        '
        Me.Label216.Location = New System.Drawing.Point(106, 299)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(52, 12)
        Me.Label216.TabIndex = 166
        Me.Label216.Text = "Suetuke2"
        Me.Label216.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label217
        '
        Me.Label217.AutoSize = True
        Me.Label217.Location = New System.Drawing.Point(166, 280)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(29, 12)
        Me.Label217.TabIndex = 164
        Me.Label217.Text = "判定"
        '
        'Label218
        '
        Me.Label218.AutoSize = True
        Me.Label218.Location = New System.Drawing.Point(169, 299)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(20, 12)
        Me.Label218.TabIndex = 163
        Me.Label218.Text = "OK"
        '
        'Label219
        '
        Me.Label219.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label219.Location = New System.Drawing.Point(160, 294)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(41, 23)
        Me.Label219.TabIndex = 165
        '
        'Label220
        '
        Me.Label220.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label220.Location = New System.Drawing.Point(160, 279)
        Me.Label220.Name = "Label220"
        Me.Label220.Size = New System.Drawing.Size(41, 29)
        Me.Label220.TabIndex = 162
        '
        'Label221
        '
        Me.Label221.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label221.Location = New System.Drawing.Point(102, 294)
        Me.Label221.Name = "Label221"
        Me.Label221.Size = New System.Drawing.Size(63, 23)
        Me.Label221.TabIndex = 161
        '
        'Label222
        '
        Me.Label222.AutoSize = True
        Me.Label222.Location = New System.Drawing.Point(114, 245)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(39, 12)
        Me.Label222.TabIndex = 159
        Me.Label222.Text = "の判定"
        '
        'Label223
        '
        Me.Label223.AutoSize = True
        Me.Label223.Location = New System.Drawing.Point(104, 280)
        Me.Label223.Name = "Label223"
        Me.Label223.Size = New System.Drawing.Size(58, 12)
        Me.Label223.TabIndex = 158
        Me.Label223.Text = "余裕高(m)"
        '
        'Label224
        '
        Me.Label224.AutoSize = True
        Me.Label224.Location = New System.Drawing.Point(101, 233)
        Me.Label224.Name = "Label224"
        Me.Label224.Size = New System.Drawing.Size(89, 12)
        Me.Label224.TabIndex = 157
        Me.Label224.Text = "◆据付時余裕高"
        '
        'Label225
        '
        Me.Label225.AutoSize = True
        Me.Label225.Location = New System.Drawing.Point(110, 259)
        Me.Label225.Name = "Label225"
        Me.Label225.Size = New System.Drawing.Size(84, 12)
        Me.Label225.TabIndex = 156
        Me.Label225.Text = "許容値(1.000m)"
        '
        'Label226
        '
        Me.Label226.AutoSize = True
        Me.Label226.Location = New System.Drawing.Point(62, 299)
        Me.Label226.Name = "Label226"
        Me.Label226.Size = New System.Drawing.Size(28, 12)
        Me.Label226.TabIndex = 152
        Me.Label226.Text = "OUT"
        '
        'Label227
        '
        Me.Label227.Location = New System.Drawing.Point(10, 299)
        Me.Label227.Name = "Label227"
        Me.Label227.Size = New System.Drawing.Size(41, 12)
        Me.Label227.TabIndex = 155
        Me.Label227.Text = "K2"
        Me.Label227.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label228
        '
        Me.Label228.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label228.Location = New System.Drawing.Point(55, 294)
        Me.Label228.Name = "Label228"
        Me.Label228.Size = New System.Drawing.Size(41, 23)
        Me.Label228.TabIndex = 154
        '
        'Label229
        '
        Me.Label229.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label229.Location = New System.Drawing.Point(4, 294)
        Me.Label229.Name = "Label229"
        Me.Label229.Size = New System.Drawing.Size(59, 23)
        Me.Label229.TabIndex = 153
        '
        'Label230
        '
        Me.Label230.AutoSize = True
        Me.Label230.Location = New System.Drawing.Point(62, 280)
        Me.Label230.Name = "Label230"
        Me.Label230.Size = New System.Drawing.Size(29, 12)
        Me.Label230.TabIndex = 151
        Me.Label230.Text = "判定"
        '
        'Label231
        '
        Me.Label231.AutoSize = True
        Me.Label231.Location = New System.Drawing.Point(3, 233)
        Me.Label231.Name = "Label231"
        Me.Label231.Size = New System.Drawing.Size(75, 12)
        Me.Label231.TabIndex = 150
        Me.Label231.Text = "◆乾舷の判定"
        '
        'Label232
        '
        Me.Label232.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label232.Location = New System.Drawing.Point(55, 279)
        Me.Label232.Name = "Label232"
        Me.Label232.Size = New System.Drawing.Size(41, 38)
        Me.Label232.TabIndex = 149
        '
        'Label233
        '
        Me.Label233.AutoSize = True
        Me.Label233.Location = New System.Drawing.Point(10, 280)
        Me.Label233.Name = "Label233"
        Me.Label233.Size = New System.Drawing.Size(46, 12)
        Me.Label233.TabIndex = 148
        Me.Label233.Text = "乾舷(m)"
        '
        'Label234
        '
        Me.Label234.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label234.Location = New System.Drawing.Point(4, 279)
        Me.Label234.Name = "Label234"
        Me.Label234.Size = New System.Drawing.Size(59, 29)
        Me.Label234.TabIndex = 147
        '
        'Label235
        '
        Me.Label235.AutoSize = True
        Me.Label235.Location = New System.Drawing.Point(6, 258)
        Me.Label235.Name = "Label235"
        Me.Label235.Size = New System.Drawing.Size(84, 12)
        Me.Label235.TabIndex = 146
        Me.Label235.Text = "許容値(1.000m)"
        '
        'Label236
        '
        Me.Label236.AutoSize = True
        Me.Label236.Location = New System.Drawing.Point(166, 193)
        Me.Label236.Name = "Label236"
        Me.Label236.Size = New System.Drawing.Size(28, 12)
        Me.Label236.TabIndex = 143
        Me.Label236.Text = "OUT"
        '
        'Label237
        '
        Me.Label237.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label237.Location = New System.Drawing.Point(160, 181)
        Me.Label237.Name = "Label237"
        Me.Label237.Size = New System.Drawing.Size(41, 38)
        Me.Label237.TabIndex = 144
        '
        'Label238
        '
        Me.Label238.AutoSize = True
        Me.Label238.Location = New System.Drawing.Point(166, 167)
        Me.Label238.Name = "Label238"
        Me.Label238.Size = New System.Drawing.Size(29, 12)
        Me.Label238.TabIndex = 141
        Me.Label238.Text = "判定"
        '
        'Label239
        '
        Me.Label239.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label239.Location = New System.Drawing.Point(160, 166)
        Me.Label239.Name = "Label239"
        Me.Label239.Size = New System.Drawing.Size(41, 31)
        Me.Label239.TabIndex = 142
        '
        'Label240
        '
        Me.Label240.AutoSize = True
        Me.Label240.Location = New System.Drawing.Point(117, 193)
        Me.Label240.Name = "Label240"
        Me.Label240.Size = New System.Drawing.Size(39, 12)
        Me.Label240.TabIndex = 126
        Me.Label240.Text = "ΔCG2"
        '
        'Label241
        '
        Me.Label241.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label241.Location = New System.Drawing.Point(106, 181)
        Me.Label241.Name = "Label241"
        Me.Label241.Size = New System.Drawing.Size(63, 38)
        Me.Label241.TabIndex = 139
        '
        'Label242
        '
        Me.Label242.AutoSize = True
        Me.Label242.Location = New System.Drawing.Point(110, 167)
        Me.Label242.Name = "Label242"
        Me.Label242.Size = New System.Drawing.Size(50, 12)
        Me.Label242.TabIndex = 133
        Me.Label242.Text = "ΔGC(m)"
        '
        'Label243
        '
        Me.Label243.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label243.Location = New System.Drawing.Point(106, 166)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(63, 31)
        Me.Label243.TabIndex = 138
        '
        'Label244
        '
        Me.Label244.AutoSize = True
        Me.Label244.Location = New System.Drawing.Point(59, 201)
        Me.Label244.Name = "Label244"
        Me.Label244.Size = New System.Drawing.Size(11, 12)
        Me.Label244.TabIndex = 137
        Me.Label244.Text = "y"
        '
        'Label245
        '
        Me.Label245.AutoSize = True
        Me.Label245.Location = New System.Drawing.Point(59, 185)
        Me.Label245.Name = "Label245"
        Me.Label245.Size = New System.Drawing.Size(11, 12)
        Me.Label245.TabIndex = 136
        Me.Label245.Text = "x"
        '
        'Label246
        '
        Me.Label246.Location = New System.Drawing.Point(68, 201)
        Me.Label246.Name = "Label246"
        Me.Label246.Size = New System.Drawing.Size(37, 12)
        Me.Label246.TabIndex = 132
        Me.Label246.Text = "Cy2"
        Me.Label246.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label247
        '
        Me.Label247.Location = New System.Drawing.Point(68, 185)
        Me.Label247.Name = "Label247"
        Me.Label247.Size = New System.Drawing.Size(37, 12)
        Me.Label247.TabIndex = 131
        Me.Label247.Text = "Cx2"
        Me.Label247.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label248
        '
        Me.Label248.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label248.Location = New System.Drawing.Point(3, 181)
        Me.Label248.Name = "Label248"
        Me.Label248.Size = New System.Drawing.Size(59, 38)
        Me.Label248.TabIndex = 121
        '
        'Label249
        '
        Me.Label249.AutoSize = True
        Me.Label249.Location = New System.Drawing.Point(71, 144)
        Me.Label249.Name = "Label249"
        Me.Label249.Size = New System.Drawing.Size(90, 12)
        Me.Label249.TabIndex = 120
        Me.Label249.Text = "許容値(0.0050m)"
        '
        'Label250
        '
        Me.Label250.AutoSize = True
        Me.Label250.Location = New System.Drawing.Point(1, 121)
        Me.Label250.Name = "Label250"
        Me.Label250.Size = New System.Drawing.Size(188, 12)
        Me.Label250.TabIndex = 119
        Me.Label250.Text = "◆平面方向の安定検討(ＧとＣのずれ)"
        '
        'Label251
        '
        Me.Label251.AutoSize = True
        Me.Label251.Location = New System.Drawing.Point(68, 79)
        Me.Label251.Name = "Label251"
        Me.Label251.Size = New System.Drawing.Size(28, 12)
        Me.Label251.TabIndex = 118
        Me.Label251.Text = "d(m)"
        '
        'Label252
        '
        Me.Label252.AutoSize = True
        Me.Label252.Location = New System.Drawing.Point(147, 91)
        Me.Label252.Name = "Label252"
    End Sub

End Class
