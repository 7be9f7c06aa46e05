<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResult
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResult))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblGx0 = New System.Windows.Forms.Label()
        Me.LblGx1 = New System.Windows.Forms.Label()
        Me.LblGx2 = New System.Windows.Forms.Label()
        Me.LblGy2 = New System.Windows.Forms.Label()
        Me.LblGy1 = New System.Windows.Forms.Label()
        Me.LblGy0 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.LblCx2 = New System.Windows.Forms.Label()
        Me.LblCx1 = New System.Windows.Forms.Label()
        Me.LblCx0 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.LblCy2 = New System.Windows.Forms.Label()
        Me.LblCy1 = New System.Windows.Forms.Label()
        Me.LblCy0 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.LblGCR2 = New System.Windows.Forms.Label()
        Me.LblGCR1 = New System.Windows.Forms.Label()
        Me.LblGCR0 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.LblGCTitle = New System.Windows.Forms.Label()
        Me.LblKangen2 = New System.Windows.Forms.Label()
        Me.LblKangen1 = New System.Windows.Forms.Label()
        Me.LblKangen0 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LblKangenR2 = New System.Windows.Forms.Label()
        Me.LblKangenR1 = New System.Windows.Forms.Label()
        Me.LblKangenR0 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.LblSuetukeR2 = New System.Windows.Forms.Label()
        Me.LblSuetukeR1 = New System.Windows.Forms.Label()
        Me.LblSuetukeR0 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LblSuetuke2 = New System.Windows.Forms.Label()
        Me.LblSuetuke1 = New System.Windows.Forms.Label()
        Me.LblSuetuke0 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Lbl005d2 = New System.Windows.Forms.Label()
        Me.Lbl005d1 = New System.Windows.Forms.Label()
        Me.Lbl005d0 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.LblGM2 = New System.Windows.Forms.Label()
        Me.LblGM1 = New System.Windows.Forms.Label()
        Me.LblGM0 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.LblD2 = New System.Windows.Forms.Label()
        Me.LblD1 = New System.Windows.Forms.Label()
        Me.LblD0 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.LblGMR2 = New System.Windows.Forms.Label()
        Me.LblGMR1 = New System.Windows.Forms.Label()
        Me.LblGMR0 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.LblKangenTitle = New System.Windows.Forms.Label()
        Me.LblSuetukeTitle = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LblΔXY2 = New System.Windows.Forms.Label()
        Me.LblΔXY1 = New System.Windows.Forms.Label()
        Me.LblΔXY0 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(21, 201)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 36)
        Me.Label1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 208)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Gx(m)"
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(21, 229)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 76)
        Me.Label3.TabIndex = 2
        '
        'LblGx0
        '
        Me.LblGx0.AutoSize = True
        Me.LblGx0.Location = New System.Drawing.Point(39, 238)
        Me.LblGx0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGx0.Name = "LblGx0"
        Me.LblGx0.Size = New System.Drawing.Size(32, 15)
        Me.LblGx0.TabIndex = 3
        Me.LblGx0.Text = "Gx0"
        '
        'LblGx1
        '
        Me.LblGx1.AutoSize = True
        Me.LblGx1.Location = New System.Drawing.Point(39, 261)
        Me.LblGx1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGx1.Name = "LblGx1"
        Me.LblGx1.Size = New System.Drawing.Size(32, 15)
        Me.LblGx1.TabIndex = 4
        Me.LblGx1.Text = "Gx1"
        '
        'LblGx2
        '
        Me.LblGx2.AutoSize = True
        Me.LblGx2.Location = New System.Drawing.Point(39, 284)
        Me.LblGx2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGx2.Name = "LblGx2"
        Me.LblGx2.Size = New System.Drawing.Size(32, 15)
        Me.LblGx2.TabIndex = 5
        Me.LblGx2.Text = "Gx2"
        '
        'LblGy2
        '
        Me.LblGy2.AutoSize = True
        Me.LblGy2.Location = New System.Drawing.Point(111, 284)
        Me.LblGy2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGy2.Name = "LblGy2"
        Me.LblGy2.Size = New System.Drawing.Size(32, 15)
        Me.LblGy2.TabIndex = 29
        Me.LblGy2.Text = "Gy2"
        '
        'LblGy1
        '
        Me.LblGy1.AutoSize = True
        Me.LblGy1.Location = New System.Drawing.Point(111, 261)
        Me.LblGy1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGy1.Name = "LblGy1"
        Me.LblGy1.Size = New System.Drawing.Size(32, 15)
        Me.LblGy1.TabIndex = 28
        Me.LblGy1.Text = "Gy1"
        '
        'LblGy0
        '
        Me.LblGy0.AutoSize = True
        Me.LblGy0.Location = New System.Drawing.Point(111, 238)
        Me.LblGy0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGy0.Name = "LblGy0"
        Me.LblGy0.Size = New System.Drawing.Size(32, 15)
        Me.LblGy0.TabIndex = 27
        Me.LblGy0.Text = "Gy0"
        '
        'Label25
        '
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label25.Location = New System.Drawing.Point(93, 229)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(78, 76)
        Me.Label25.TabIndex = 26
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(105, 208)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(45, 15)
        Me.Label26.TabIndex = 25
        Me.Label26.Text = "Gy(m)"
        '
        'Label27
        '
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label27.Location = New System.Drawing.Point(93, 201)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(78, 36)
        Me.Label27.TabIndex = 24
        '
        'LblCx2
        '
        Me.LblCx2.AutoSize = True
        Me.LblCx2.Location = New System.Drawing.Point(180, 284)
        Me.LblCx2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCx2.Name = "LblCx2"
        Me.LblCx2.Size = New System.Drawing.Size(32, 15)
        Me.LblCx2.TabIndex = 35
        Me.LblCx2.Text = "Cx2"
        '
        'LblCx1
        '
        Me.LblCx1.AutoSize = True
        Me.LblCx1.Location = New System.Drawing.Point(180, 261)
        Me.LblCx1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCx1.Name = "LblCx1"
        Me.LblCx1.Size = New System.Drawing.Size(32, 15)
        Me.LblCx1.TabIndex = 34
        Me.LblCx1.Text = "Cx1"
        '
        'LblCx0
        '
        Me.LblCx0.AutoSize = True
        Me.LblCx0.Location = New System.Drawing.Point(180, 238)
        Me.LblCx0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCx0.Name = "LblCx0"
        Me.LblCx0.Size = New System.Drawing.Size(32, 15)
        Me.LblCx0.TabIndex = 33
        Me.LblCx0.Text = "Cx0"
        '
        'Label31
        '
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label31.Location = New System.Drawing.Point(163, 229)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(78, 76)
        Me.Label31.TabIndex = 32
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(176, 208)
        Me.Label32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(45, 15)
        Me.Label32.TabIndex = 31
        Me.Label32.Text = "Cx(m)"
        '
        'Label33
        '
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label33.Location = New System.Drawing.Point(163, 201)
        Me.Label33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(78, 36)
        Me.Label33.TabIndex = 30
        '
        'LblCy2
        '
        Me.LblCy2.AutoSize = True
        Me.LblCy2.Location = New System.Drawing.Point(249, 284)
        Me.LblCy2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCy2.Name = "LblCy2"
        Me.LblCy2.Size = New System.Drawing.Size(32, 15)
        Me.LblCy2.TabIndex = 41
        Me.LblCy2.Text = "Cy2"
        '
        'LblCy1
        '
        Me.LblCy1.AutoSize = True
        Me.LblCy1.Location = New System.Drawing.Point(249, 261)
        Me.LblCy1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCy1.Name = "LblCy1"
        Me.LblCy1.Size = New System.Drawing.Size(32, 15)
        Me.LblCy1.TabIndex = 40
        Me.LblCy1.Text = "Cy1"
        '
        'LblCy0
        '
        Me.LblCy0.AutoSize = True
        Me.LblCy0.Location = New System.Drawing.Point(249, 238)
        Me.LblCy0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCy0.Name = "LblCy0"
        Me.LblCy0.Size = New System.Drawing.Size(32, 15)
        Me.LblCy0.TabIndex = 39
        Me.LblCy0.Text = "Cy0"
        '
        'Label37
        '
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label37.Location = New System.Drawing.Point(232, 229)
        Me.Label37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(78, 76)
        Me.Label37.TabIndex = 38
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(244, 208)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(45, 15)
        Me.Label38.TabIndex = 37
        Me.Label38.Text = "Cy(m)"
        '
        'Label39
        '
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label39.Location = New System.Drawing.Point(232, 201)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(78, 36)
        Me.Label39.TabIndex = 36
        '
        'LblGCR2
        '
        Me.LblGCR2.AutoSize = True
        Me.LblGCR2.Location = New System.Drawing.Point(380, 284)
        Me.LblGCR2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGCR2.Name = "LblGCR2"
        Me.LblGCR2.Size = New System.Drawing.Size(37, 15)
        Me.LblGCR2.TabIndex = 53
        Me.LblGCR2.Text = "OUT"
        '
        'LblGCR1
        '
        Me.LblGCR1.AutoSize = True
        Me.LblGCR1.Location = New System.Drawing.Point(380, 261)
        Me.LblGCR1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGCR1.Name = "LblGCR1"
        Me.LblGCR1.Size = New System.Drawing.Size(35, 15)
        Me.LblGCR1.TabIndex = 52
        Me.LblGCR1.Text = "OK1"
        '
        'LblGCR0
        '
        Me.LblGCR0.AutoSize = True
        Me.LblGCR0.Location = New System.Drawing.Point(380, 238)
        Me.LblGCR0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGCR0.Name = "LblGCR0"
        Me.LblGCR0.Size = New System.Drawing.Size(35, 15)
        Me.LblGCR0.TabIndex = 51
        Me.LblGCR0.Text = "OK0"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(380, 208)
        Me.Label50.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(37, 15)
        Me.Label50.TabIndex = 49
        Me.Label50.Text = "判定"
        '
        'LblGCTitle
        '
        Me.LblGCTitle.AutoSize = True
        Me.LblGCTitle.Location = New System.Drawing.Point(28, 182)
        Me.LblGCTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGCTitle.Name = "LblGCTitle"
        Me.LblGCTitle.Size = New System.Drawing.Size(52, 15)
        Me.LblGCTitle.TabIndex = 54
        Me.LblGCTitle.Text = "許容値"
        '
        'LblKangen2
        '
        Me.LblKangen2.AutoSize = True
        Me.LblKangen2.Location = New System.Drawing.Point(39, 440)
        Me.LblKangen2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangen2.Name = "LblKangen2"
        Me.LblKangen2.Size = New System.Drawing.Size(24, 15)
        Me.LblKangen2.TabIndex = 66
        Me.LblKangen2.Text = "K2"
        '
        'LblKangen1
        '
        Me.LblKangen1.AutoSize = True
        Me.LblKangen1.Location = New System.Drawing.Point(39, 418)
        Me.LblKangen1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangen1.Name = "LblKangen1"
        Me.LblKangen1.Size = New System.Drawing.Size(24, 15)
        Me.LblKangen1.TabIndex = 65
        Me.LblKangen1.Text = "K1"
        '
        'LblKangen0
        '
        Me.LblKangen0.AutoSize = True
        Me.LblKangen0.Location = New System.Drawing.Point(39, 394)
        Me.LblKangen0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangen0.Name = "LblKangen0"
        Me.LblKangen0.Size = New System.Drawing.Size(24, 15)
        Me.LblKangen0.TabIndex = 64
        Me.LblKangen0.Text = "K0"
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Location = New System.Drawing.Point(21, 385)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 76)
        Me.Label13.TabIndex = 63
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(28, 364)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 15)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "乾舷(m)"
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Location = New System.Drawing.Point(21, 358)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 36)
        Me.Label15.TabIndex = 61
        '
        'LblKangenR2
        '
        Me.LblKangenR2.AutoSize = True
        Me.LblKangenR2.Location = New System.Drawing.Point(111, 440)
        Me.LblKangenR2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangenR2.Name = "LblKangenR2"
        Me.LblKangenR2.Size = New System.Drawing.Size(27, 15)
        Me.LblKangenR2.TabIndex = 72
        Me.LblKangenR2.Text = "OK"
        '
        'LblKangenR1
        '
        Me.LblKangenR1.AutoSize = True
        Me.LblKangenR1.Location = New System.Drawing.Point(111, 418)
        Me.LblKangenR1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangenR1.Name = "LblKangenR1"
        Me.LblKangenR1.Size = New System.Drawing.Size(27, 15)
        Me.LblKangenR1.TabIndex = 71
        Me.LblKangenR1.Text = "OK"
        '
        'LblKangenR0
        '
        Me.LblKangenR0.AutoSize = True
        Me.LblKangenR0.Location = New System.Drawing.Point(111, 394)
        Me.LblKangenR0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangenR0.Name = "LblKangenR0"
        Me.LblKangenR0.Size = New System.Drawing.Size(27, 15)
        Me.LblKangenR0.TabIndex = 70
        Me.LblKangenR0.Text = "OK"
        '
        'Label19
        '
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label19.Location = New System.Drawing.Point(93, 385)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(66, 76)
        Me.Label19.TabIndex = 69
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(105, 364)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(37, 15)
        Me.Label20.TabIndex = 68
        Me.Label20.Text = "判定"
        '
        'Label21
        '
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label21.Location = New System.Drawing.Point(93, 358)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(66, 36)
        Me.Label21.TabIndex = 67
        '
        'LblSuetukeR2
        '
        Me.LblSuetukeR2.AutoSize = True
        Me.LblSuetukeR2.Location = New System.Drawing.Point(331, 440)
        Me.LblSuetukeR2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetukeR2.Name = "LblSuetukeR2"
        Me.LblSuetukeR2.Size = New System.Drawing.Size(27, 15)
        Me.LblSuetukeR2.TabIndex = 84
        Me.LblSuetukeR2.Text = "OK"
        '
        'LblSuetukeR1
        '
        Me.LblSuetukeR1.AutoSize = True
        Me.LblSuetukeR1.Location = New System.Drawing.Point(331, 418)
        Me.LblSuetukeR1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetukeR1.Name = "LblSuetukeR1"
        Me.LblSuetukeR1.Size = New System.Drawing.Size(27, 15)
        Me.LblSuetukeR1.TabIndex = 83
        Me.LblSuetukeR1.Text = "OK"
        '
        'LblSuetukeR0
        '
        Me.LblSuetukeR0.AutoSize = True
        Me.LblSuetukeR0.Location = New System.Drawing.Point(331, 394)
        Me.LblSuetukeR0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetukeR0.Name = "LblSuetukeR0"
        Me.LblSuetukeR0.Size = New System.Drawing.Size(27, 15)
        Me.LblSuetukeR0.TabIndex = 82
        Me.LblSuetukeR0.Text = "OK"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(325, 364)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 15)
        Me.Label7.TabIndex = 80
        Me.Label7.Text = "判定"
        '
        'LblSuetuke2
        '
        Me.LblSuetuke2.AutoSize = True
        Me.LblSuetuke2.Location = New System.Drawing.Point(228, 440)
        Me.LblSuetuke2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetuke2.Name = "LblSuetuke2"
        Me.LblSuetuke2.Size = New System.Drawing.Size(68, 15)
        Me.LblSuetuke2.TabIndex = 78
        Me.LblSuetuke2.Text = "Suetuke2"
        '
        'LblSuetuke1
        '
        Me.LblSuetuke1.AutoSize = True
        Me.LblSuetuke1.Location = New System.Drawing.Point(228, 418)
        Me.LblSuetuke1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetuke1.Name = "LblSuetuke1"
        Me.LblSuetuke1.Size = New System.Drawing.Size(68, 15)
        Me.LblSuetuke1.TabIndex = 77
        Me.LblSuetuke1.Text = "Suetuke1"
        '
        'LblSuetuke0
        '
        Me.LblSuetuke0.AutoSize = True
        Me.LblSuetuke0.Location = New System.Drawing.Point(228, 394)
        Me.LblSuetuke0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetuke0.Name = "LblSuetuke0"
        Me.LblSuetuke0.Size = New System.Drawing.Size(68, 15)
        Me.LblSuetuke0.TabIndex = 76
        Me.LblSuetuke0.Text = "Suetuke0"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(185, 364)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(118, 15)
        Me.Label11.TabIndex = 74
        Me.Label11.Text = "据付時余裕高(m)"
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Location = New System.Drawing.Point(313, 385)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 76)
        Me.Label12.TabIndex = 81
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.Location = New System.Drawing.Point(313, 358)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 36)
        Me.Label16.TabIndex = 79
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.Location = New System.Drawing.Point(183, 385)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(139, 76)
        Me.Label17.TabIndex = 75
        '
        'Label18
        '
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.Location = New System.Drawing.Point(183, 358)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(142, 36)
        Me.Label18.TabIndex = 73
        '
        'Lbl005d2
        '
        Me.Lbl005d2.AutoSize = True
        Me.Lbl005d2.Location = New System.Drawing.Point(109, 129)
        Me.Lbl005d2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl005d2.Name = "Lbl005d2"
        Me.Lbl005d2.Size = New System.Drawing.Size(46, 15)
        Me.Lbl005d2.TabIndex = 96
        Me.Lbl005d2.Text = "005d2"
        '
        'Lbl005d1
        '
        Me.Lbl005d1.AutoSize = True
        Me.Lbl005d1.Location = New System.Drawing.Point(109, 106)
        Me.Lbl005d1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl005d1.Name = "Lbl005d1"
        Me.Lbl005d1.Size = New System.Drawing.Size(46, 15)
        Me.Lbl005d1.TabIndex = 95
        Me.Lbl005d1.Text = "005d1"
        '
        'Lbl005d0
        '
        Me.Lbl005d0.AutoSize = True
        Me.Lbl005d0.Location = New System.Drawing.Point(109, 82)
        Me.Lbl005d0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl005d0.Name = "Lbl005d0"
        Me.Lbl005d0.Size = New System.Drawing.Size(46, 15)
        Me.Lbl005d0.TabIndex = 94
        Me.Lbl005d0.Text = "005d0"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(97, 52)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(56, 15)
        Me.Label29.TabIndex = 92
        Me.Label29.Text = "0.05×d"
        '
        'LblGM2
        '
        Me.LblGM2.AutoSize = True
        Me.LblGM2.Location = New System.Drawing.Point(37, 129)
        Me.LblGM2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGM2.Name = "LblGM2"
        Me.LblGM2.Size = New System.Drawing.Size(36, 15)
        Me.LblGM2.TabIndex = 90
        Me.LblGM2.Text = "GM2"
        '
        'LblGM1
        '
        Me.LblGM1.AutoSize = True
        Me.LblGM1.Location = New System.Drawing.Point(37, 106)
        Me.LblGM1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGM1.Name = "LblGM1"
        Me.LblGM1.Size = New System.Drawing.Size(36, 15)
        Me.LblGM1.TabIndex = 89
        Me.LblGM1.Text = "GM1"
        '
        'LblGM0
        '
        Me.LblGM0.AutoSize = True
        Me.LblGM0.Location = New System.Drawing.Point(37, 82)
        Me.LblGM0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGM0.Name = "LblGM0"
        Me.LblGM0.Size = New System.Drawing.Size(36, 15)
        Me.LblGM0.TabIndex = 88
        Me.LblGM0.Text = "GM0"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(37, 52)
        Me.Label36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(49, 15)
        Me.Label36.TabIndex = 86
        Me.Label36.Text = "GM(m)"
        '
        'Label40
        '
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label40.Location = New System.Drawing.Point(92, 74)
        Me.Label40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(78, 76)
        Me.Label40.TabIndex = 93
        '
        'Label41
        '
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label41.Location = New System.Drawing.Point(92, 46)
        Me.Label41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(78, 36)
        Me.Label41.TabIndex = 91
        '
        'Label42
        '
        Me.Label42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label42.Location = New System.Drawing.Point(20, 74)
        Me.Label42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(78, 76)
        Me.Label42.TabIndex = 87
        '
        'Label43
        '
        Me.Label43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label43.Location = New System.Drawing.Point(20, 46)
        Me.Label43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(78, 36)
        Me.Label43.TabIndex = 85
        '
        'LblD2
        '
        Me.LblD2.AutoSize = True
        Me.LblD2.Location = New System.Drawing.Point(179, 129)
        Me.LblD2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblD2.Name = "LblD2"
        Me.LblD2.Size = New System.Drawing.Size(25, 15)
        Me.LblD2.TabIndex = 102
        Me.LblD2.Text = "D2"
        '
        'LblD1
        '
        Me.LblD1.AutoSize = True
        Me.LblD1.Location = New System.Drawing.Point(179, 106)
        Me.LblD1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblD1.Name = "LblD1"
        Me.LblD1.Size = New System.Drawing.Size(25, 15)
        Me.LblD1.TabIndex = 101
        Me.LblD1.Text = "D1"
        '
        'LblD0
        '
        Me.LblD0.AutoSize = True
        Me.LblD0.Location = New System.Drawing.Point(179, 82)
        Me.LblD0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblD0.Name = "LblD0"
        Me.LblD0.Size = New System.Drawing.Size(25, 15)
        Me.LblD0.TabIndex = 100
        Me.LblD0.Text = "D0"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(180, 52)
        Me.Label47.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(35, 15)
        Me.Label47.TabIndex = 98
        Me.Label47.Text = "d(m)"
        '
        'Label48
        '
        Me.Label48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label48.Location = New System.Drawing.Point(161, 74)
        Me.Label48.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(78, 76)
        Me.Label48.TabIndex = 99
        '
        'Label52
        '
        Me.Label52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label52.Location = New System.Drawing.Point(161, 46)
        Me.Label52.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(78, 36)
        Me.Label52.TabIndex = 97
        '
        'LblGMR2
        '
        Me.LblGMR2.AutoSize = True
        Me.LblGMR2.Location = New System.Drawing.Point(248, 129)
        Me.LblGMR2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGMR2.Name = "LblGMR2"
        Me.LblGMR2.Size = New System.Drawing.Size(27, 15)
        Me.LblGMR2.TabIndex = 108
        Me.LblGMR2.Text = "OK"
        '
        'LblGMR1
        '
        Me.LblGMR1.AutoSize = True
        Me.LblGMR1.Location = New System.Drawing.Point(248, 106)
        Me.LblGMR1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGMR1.Name = "LblGMR1"
        Me.LblGMR1.Size = New System.Drawing.Size(27, 15)
        Me.LblGMR1.TabIndex = 107
        Me.LblGMR1.Text = "OK"
        '
        'LblGMR0
        '
        Me.LblGMR0.AutoSize = True
        Me.LblGMR0.Location = New System.Drawing.Point(248, 82)
        Me.LblGMR0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGMR0.Name = "LblGMR0"
        Me.LblGMR0.Size = New System.Drawing.Size(27, 15)
        Me.LblGMR0.TabIndex = 106
        Me.LblGMR0.Text = "OK"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(243, 52)
        Me.Label56.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(37, 15)
        Me.Label56.TabIndex = 104
        Me.Label56.Text = "判定"
        '
        'Label57
        '
        Me.Label57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label57.Location = New System.Drawing.Point(231, 74)
        Me.Label57.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(66, 76)
        Me.Label57.TabIndex = 105
        '
        'Label58
        '
        Me.Label58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label58.Location = New System.Drawing.Point(231, 46)
        Me.Label58.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(66, 36)
        Me.Label58.TabIndex = 103
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(28, 28)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(159, 15)
        Me.Label23.TabIndex = 109
        Me.Label23.Text = "G:重心、M:傾心、d:きっ水"
        '
        'LblKangenTitle
        '
        Me.LblKangenTitle.AutoSize = True
        Me.LblKangenTitle.Location = New System.Drawing.Point(28, 339)
        Me.LblKangenTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblKangenTitle.Name = "LblKangenTitle"
        Me.LblKangenTitle.Size = New System.Drawing.Size(52, 15)
        Me.LblKangenTitle.TabIndex = 110
        Me.LblKangenTitle.Text = "許容値"
        '
        'LblSuetukeTitle
        '
        Me.LblSuetukeTitle.AutoSize = True
        Me.LblSuetukeTitle.Location = New System.Drawing.Point(185, 339)
        Me.LblSuetukeTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblSuetukeTitle.Name = "LblSuetukeTitle"
        Me.LblSuetukeTitle.Size = New System.Drawing.Size(52, 15)
        Me.LblSuetukeTitle.TabIndex = 111
        Me.LblSuetukeTitle.Text = "許容値"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(311, 82)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 15)
        Me.Label4.TabIndex = 112
        Me.Label4.Text = "上段：バラストなし"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(311, 106)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(165, 15)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "中段：初期バラスト投入時"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(311, 129)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(165, 15)
        Me.Label6.TabIndex = 114
        Me.Label6.Text = "下段：調整バラスト投入時"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(395, 424)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 38)
        Me.Button1.TabIndex = 115
        Me.Button1.Text = "ＯＫ"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LblΔXY2
        '
        Me.LblΔXY2.AutoSize = True
        Me.LblΔXY2.Location = New System.Drawing.Point(317, 284)
        Me.LblΔXY2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblΔXY2.Name = "LblΔXY2"
        Me.LblΔXY2.Size = New System.Drawing.Size(44, 15)
        Me.LblΔXY2.TabIndex = 121
        Me.LblΔXY2.Text = "Δxy2"
        '
        'LblΔXY1
        '
        Me.LblΔXY1.AutoSize = True
        Me.LblΔXY1.Location = New System.Drawing.Point(317, 261)
        Me.LblΔXY1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblΔXY1.Name = "LblΔXY1"
        Me.LblΔXY1.Size = New System.Drawing.Size(44, 15)
        Me.LblΔXY1.TabIndex = 120
        Me.LblΔXY1.Text = "Δxy1"
        '
        'LblΔXY0
        '
        Me.LblΔXY0.AutoSize = True
        Me.LblΔXY0.Location = New System.Drawing.Point(317, 238)
        Me.LblΔXY0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblΔXY0.Name = "LblΔXY0"
        Me.LblΔXY0.Size = New System.Drawing.Size(44, 15)
        Me.LblΔXY0.TabIndex = 119
        Me.LblΔXY0.Text = "Δxy0"
        '
        'Label22
        '
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label22.Location = New System.Drawing.Point(300, 229)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(77, 76)
        Me.Label22.TabIndex = 118
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(303, 208)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(57, 15)
        Me.Label24.TabIndex = 117
        Me.Label24.Text = "Δxy(m)"
        '
        'Label28
        '
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label28.Location = New System.Drawing.Point(300, 201)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 36)
        Me.Label28.TabIndex = 116
        '
        'Label44
        '
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label44.Location = New System.Drawing.Point(368, 229)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(67, 76)
        Me.Label44.TabIndex = 124
        '
        'Label46
        '
        Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label46.Location = New System.Drawing.Point(368, 201)
        Me.Label46.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(67, 36)
        Me.Label46.TabIndex = 122
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(9, 9)
        Me.Label93.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(242, 15)
        Me.Label93.TabIndex = 125
        Me.Label93.Text = "◆鉛直方向の安定検討(GM>0.05×d)"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(9, 164)
        Me.Label64.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(234, 15)
        Me.Label64.TabIndex = 126
        Me.Label64.Text = "◆平面方向の安定検討(ＧとＣのずれ)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 320)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 15)
        Me.Label8.TabIndex = 127
        Me.Label8.Text = "◆乾舷の判定"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(180, 320)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(154, 15)
        Me.Label9.TabIndex = 128
        Me.Label9.Text = "◆据付時余裕高の判定"
        '
        'frmResult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(501, 471)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label64)
        Me.Controls.Add(Me.Label93)
        Me.Controls.Add(Me.LblGCR2)
        Me.Controls.Add(Me.LblGCR1)
        Me.Controls.Add(Me.LblGCR0)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.LblΔXY2)
        Me.Controls.Add(Me.LblΔXY1)
        Me.Controls.Add(Me.LblΔXY0)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LblSuetukeTitle)
        Me.Controls.Add(Me.LblKangenTitle)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.LblGMR2)
        Me.Controls.Add(Me.LblGMR1)
        Me.Controls.Add(Me.LblGMR0)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.LblD2)
        Me.Controls.Add(Me.LblD1)
        Me.Controls.Add(Me.LblD0)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Lbl005d2)
        Me.Controls.Add(Me.Lbl005d1)
        Me.Controls.Add(Me.Lbl005d0)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.LblGM2)
        Me.Controls.Add(Me.LblGM1)
        Me.Controls.Add(Me.LblGM0)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.LblSuetukeR2)
        Me.Controls.Add(Me.LblSuetukeR1)
        Me.Controls.Add(Me.LblSuetukeR0)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LblSuetuke2)
        Me.Controls.Add(Me.LblSuetuke1)
        Me.Controls.Add(Me.LblSuetuke0)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.LblKangenR2)
        Me.Controls.Add(Me.LblKangenR1)
        Me.Controls.Add(Me.LblKangenR0)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.LblKangen2)
        Me.Controls.Add(Me.LblKangen1)
        Me.Controls.Add(Me.LblKangen0)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.LblGCTitle)
        Me.Controls.Add(Me.LblCy2)
        Me.Controls.Add(Me.LblCy1)
        Me.Controls.Add(Me.LblCy0)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.LblCx2)
        Me.Controls.Add(Me.LblCx1)
        Me.Controls.Add(Me.LblCx0)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.LblGy2)
        Me.Controls.Add(Me.LblGy1)
        Me.Controls.Add(Me.LblGy0)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.LblGx2)
        Me.Controls.Add(Me.LblGx1)
        Me.Controls.Add(Me.LblGx0)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label15)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmResult"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "安定検討結果"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblGx0 As System.Windows.Forms.Label
    Friend WithEvents LblGx1 As System.Windows.Forms.Label
    Friend WithEvents LblGx2 As System.Windows.Forms.Label
    Friend WithEvents LblGy2 As System.Windows.Forms.Label
    Friend WithEvents LblGy1 As System.Windows.Forms.Label
    Friend WithEvents LblGy0 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents LblCx2 As System.Windows.Forms.Label
    Friend WithEvents LblCx1 As System.Windows.Forms.Label
    Friend WithEvents LblCx0 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents LblCy2 As System.Windows.Forms.Label
    Friend WithEvents LblCy1 As System.Windows.Forms.Label
    Friend WithEvents LblCy0 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents LblGCR2 As System.Windows.Forms.Label
    Friend WithEvents LblGCR1 As System.Windows.Forms.Label
    Friend WithEvents LblGCR0 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents LblGCTitle As System.Windows.Forms.Label
    Friend WithEvents LblKangen2 As System.Windows.Forms.Label
    Friend WithEvents LblKangen1 As System.Windows.Forms.Label
    Friend WithEvents LblKangen0 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LblKangenR2 As System.Windows.Forms.Label
    Friend WithEvents LblKangenR1 As System.Windows.Forms.Label
    Friend WithEvents LblKangenR0 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LblSuetukeR2 As System.Windows.Forms.Label
    Friend WithEvents LblSuetukeR1 As System.Windows.Forms.Label
    Friend WithEvents LblSuetukeR0 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LblSuetuke2 As System.Windows.Forms.Label
    Friend WithEvents LblSuetuke1 As System.Windows.Forms.Label
    Friend WithEvents LblSuetuke0 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Lbl005d2 As System.Windows.Forms.Label
    Friend WithEvents Lbl005d1 As System.Windows.Forms.Label
    Friend WithEvents Lbl005d0 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents LblGM2 As System.Windows.Forms.Label
    Friend WithEvents LblGM1 As System.Windows.Forms.Label
    Friend WithEvents LblGM0 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents LblD2 As System.Windows.Forms.Label
    Friend WithEvents LblD1 As System.Windows.Forms.Label
    Friend WithEvents LblD0 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents LblGMR2 As System.Windows.Forms.Label
    Friend WithEvents LblGMR1 As System.Windows.Forms.Label
    Friend WithEvents LblGMR0 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents LblKangenTitle As System.Windows.Forms.Label
    Friend WithEvents LblSuetukeTitle As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LblΔXY2 As System.Windows.Forms.Label
    Friend WithEvents LblΔXY1 As System.Windows.Forms.Label
    Friend WithEvents LblΔXY0 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
