<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm隔壁部スリット
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm隔壁部スリット))
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.TxtSlitKyori = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtSlitKankaku = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.TxtSlitB = New System.Windows.Forms.TextBox()
        Me.TxtSlitN = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtSlitC = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.TxtSlitKatan = New System.Windows.Forms.TextBox()
        Me.TxtSlitH = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.GardeNia_GRID隔壁部スリット = New AEC_GRID()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GardeNia_GRID隔壁部スリット, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.GroupBox14.Location = New System.Drawing.Point(231, 9)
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
        Me.TxtSlitKyori.Size = New System.Drawing.Size(60, 22)
        Me.TxtSlitKyori.TabIndex = 1
        Me.TxtSlitKyori.Text = "0.5"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(81, 138)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(111, 29)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "グリッドに反映"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtSlitKankaku
        '
        Me.TxtSlitKankaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSlitKankaku.Location = New System.Drawing.Point(140, 106)
        Me.TxtSlitKankaku.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSlitKankaku.Name = "TxtSlitKankaku"
        Me.TxtSlitKankaku.Size = New System.Drawing.Size(60, 22)
        Me.TxtSlitKankaku.TabIndex = 3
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
        Me.TxtSlitB.Size = New System.Drawing.Size(60, 22)
        Me.TxtSlitB.TabIndex = 2
        Me.TxtSlitB.Text = "0.4"
        '
        'TxtSlitN
        '
        Me.TxtSlitN.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSlitN.Location = New System.Drawing.Point(140, 28)
        Me.TxtSlitN.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSlitN.Name = "TxtSlitN"
        Me.TxtSlitN.Size = New System.Drawing.Size(60, 22)
        Me.TxtSlitN.TabIndex = 0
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
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(474, 548)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(99, 34)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(580, 548)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(99, 34)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "キャンセル"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label2)
        Me.GroupBox13.Controls.Add(Me.TxtSlitC)
        Me.GroupBox13.Controls.Add(Me.Label1)
        Me.GroupBox13.Controls.Add(Me.Label73)
        Me.GroupBox13.Controls.Add(Me.TxtSlitKatan)
        Me.GroupBox13.Controls.Add(Me.TxtSlitH)
        Me.GroupBox13.Controls.Add(Me.Label70)
        Me.GroupBox13.Controls.Add(Me.Label69)
        Me.GroupBox13.Location = New System.Drawing.Point(15, 9)
        Me.GroupBox13.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox13.Size = New System.Drawing.Size(193, 184)
        Me.GroupBox13.TabIndex = 0
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "共通項目(m)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(5, 144)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(162, 15)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "※縦横幅共通、４隅共通"
        '
        'TxtSlitC
        '
        Me.TxtSlitC.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSlitC.Location = New System.Drawing.Point(127, 111)
        Me.TxtSlitC.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSlitC.Name = "TxtSlitC"
        Me.TxtSlitC.Size = New System.Drawing.Size(60, 22)
        Me.TxtSlitC.TabIndex = 8
        Me.TxtSlitC.Text = "2.1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 115)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "切りかき幅C"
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
        Me.TxtSlitKatan.Size = New System.Drawing.Size(60, 22)
        Me.TxtSlitKatan.TabIndex = 1
        Me.TxtSlitKatan.Text = "2.1"
        '
        'TxtSlitH
        '
        Me.TxtSlitH.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSlitH.Location = New System.Drawing.Point(127, 28)
        Me.TxtSlitH.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtSlitH.Name = "TxtSlitH"
        Me.TxtSlitH.Size = New System.Drawing.Size(60, 22)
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
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.Color.Black
        Me.PictureBox9.Location = New System.Drawing.Point(460, 15)
        Me.PictureBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(219, 400)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox9.TabIndex = 22
        Me.PictureBox9.TabStop = False
        '
        'GardeNia_GRID隔壁部スリット
        '
        Me.GardeNia_GRID隔壁部スリット.AEC_Cell_EditFlg = True
        Me.GardeNia_GRID隔壁部スリット.AEC_CellBackColorNotEdit = System.Drawing.Color.LightGray
        Me.GardeNia_GRID隔壁部スリット.AEC_CellColorCheckOn = System.Drawing.Color.LightGreen
        Me.GardeNia_GRID隔壁部スリット.AEC_CellForeColorNotEdit = System.Drawing.Color.Black
        Me.GardeNia_GRID隔壁部スリット.AEC_CellPst_ReadOnlyFlg = False
        Me.GardeNia_GRID隔壁部スリット.AEC_EnterFlg = False
        Me.GardeNia_GRID隔壁部スリット.AEC_GridName = ""
        Me.GardeNia_GRID隔壁部スリット.AEC_Gyo_CFlg = False
        Me.GardeNia_GRID隔壁部スリット.AEC_Gyo_Nmax = 0
        Me.GardeNia_GRID隔壁部スリット.AEC_HelpMsgCtl = Nothing
        Me.GardeNia_GRID隔壁部スリット.AEC_HelpMsgFlag = False
        Me.GardeNia_GRID隔壁部スリット.AEC_KeyCmdDelFlg = False
        Me.GardeNia_GRID隔壁部スリット.AEC_LeaveEv_Flg = 0
        Me.GardeNia_GRID隔壁部スリット.AEC_LineMenuFlag = False
        Me.GardeNia_GRID隔壁部スリット.AEC_LineNoFlag = False
        Me.GardeNia_GRID隔壁部スリット.AEC_RowCount = 0
        Me.GardeNia_GRID隔壁部スリット.AEC_SelectCellColor_Flg = False
        Me.GardeNia_GRID隔壁部スリット.AllowUserToAddRows = False
        Me.GardeNia_GRID隔壁部スリット.AllowUserToDeleteRows = False
        Me.GardeNia_GRID隔壁部スリット.AllowUserToResizeColumns = False
        Me.GardeNia_GRID隔壁部スリット.AllowUserToResizeRows = False
        Me.GardeNia_GRID隔壁部スリット.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GardeNia_GRID隔壁部スリット.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GardeNia_GRID隔壁部スリット.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GardeNia_GRID隔壁部スリット.DefaultCellStyle = DataGridViewCellStyle2
        Me.GardeNia_GRID隔壁部スリット.Location = New System.Drawing.Point(16, 206)
        Me.GardeNia_GRID隔壁部スリット.Margin = New System.Windows.Forms.Padding(4)
        Me.GardeNia_GRID隔壁部スリット.Name = "GardeNia_GRID隔壁部スリット"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GardeNia_GRID隔壁部スリット.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.GardeNia_GRID隔壁部スリット.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GardeNia_GRID隔壁部スリット.RowTemplate.Height = 18
        Me.GardeNia_GRID隔壁部スリット.ShowCellToolTips = False
        Me.GardeNia_GRID隔壁部スリット.Size = New System.Drawing.Size(309, 376)
        Me.GardeNia_GRID隔壁部スリット.TabIndex = 3
        '
        'frm隔壁部スリット
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 600)
        Me.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.GroupBox13)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GardeNia_GRID隔壁部スリット)
        Me.Controls.Add(Me.GroupBox14)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frm隔壁部スリット"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "隔壁部スリット"
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GardeNia_GRID隔壁部スリット, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox14 As GroupBox
    Friend WithEvents Label79 As Label
    Friend WithEvents TxtSlitKyori As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents TxtSlitKankaku As TextBox
    Friend WithEvents Label74 As Label
    Friend WithEvents TxtSlitB As TextBox
    Friend WithEvents TxtSlitN As TextBox
    Friend WithEvents Label77 As Label
    Friend WithEvents Label78 As Label
    Friend WithEvents GardeNia_GRID隔壁部スリット As AEC_GRID
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents GroupBox13 As GroupBox
    Friend WithEvents Label73 As Label
    Friend WithEvents TxtSlitKatan As TextBox
    Friend WithEvents TxtSlitH As TextBox
    Friend WithEvents Label70 As Label
    Friend WithEvents Label69 As Label
    Friend WithEvents PictureBox9 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtSlitC As TextBox
    Friend WithEvents Label1 As Label
End Class
