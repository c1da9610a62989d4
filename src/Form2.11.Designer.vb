Partial Class Form2
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	'**********************************************************************************
	'この呼び出しは Windows フォーム デザイナで必要です。
	'
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart4()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label15.SetIndex(Me._Label15_0, CType(0, Short))
        Me._Label15_0.Location = New System.Drawing.Point(64, 12)
        Me._Label15_0.Name = "_Label15_0"
        Me._Label15_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_0.Size = New System.Drawing.Size(11, 12)
        Me._Label15_0.TabIndex = 138
        Me._Label15_0.Text = "゜"
        Me.Frame11.BackColor = System.Drawing.SystemColors.Control
        Me.Frame11.Controls.Add(Me.計算書)
        Me.Frame11.Controls.Add(Me.DGV1)
        Me.Frame11.Controls.Add(Me.Check4)
        Me.Frame11.Controls.Add(Me.Command18)
        Me.Frame11.Controls.Add(Me.Command17)
        Me.Frame11.Controls.Add(Me.Command16)
        Me.Frame11.Controls.Add(Me.Command15)
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(549, 207)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(249, 142)
        Me.Frame11.TabIndex = 128
        Me.Frame11.TabStop = False
        Me.Frame11.Text = "共同接地抵抗検索"
        Me.Frame11.Visible = False
        '
        '計算書
        '
        Me.計算書.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.計算書.Location = New System.Drawing.Point(196, 0)
        Me.計算書.Name = "計算書"
        Me.計算書.Size = New System.Drawing.Size(51, 19)
        Me.計算書.TabIndex = 136
        Me.計算書.Text = "計算書"
        Me.計算書.UseVisualStyleBackColor = True
        '
        'DGV1
        '
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToDeleteRows = False
        Me.DGV1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.DGV1.Location = New System.Drawing.Point(6, 19)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.ReadOnly = True
        Me.DGV1.RowHeadersWidth = 20
        Me.DGV1.RowTemplate.Height = 21
        Me.DGV1.Size = New System.Drawing.Size(239, 81)
        Me.DGV1.TabIndex = 135
        '
        'Column1
        '
        Me.Column1.FillWeight = 50.0!
        Me.Column1.HeaderText = "グループNo."
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 80
        '
        'Column2
        '
        Me.Column2.FillWeight = 60.0!
        Me.Column2.HeaderText = "300m内"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 55
        '
        'Column3
        '
        Me.Column3.FillWeight = 60.0!
        Me.Column3.HeaderText = "500m内"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 55
        '
        'Check4
        '
        Me.Check4.BackColor = System.Drawing.SystemColors.Control
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(8, 121)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(222, 17)
        Me.Check4.TabIndex = 134
        Me.Check4.Text = "低圧に繋がるB種を共同として扱う"
        Me.Check4.UseVisualStyleBackColor = False
        '
        'Command18
        '
        Me.Command18.BackColor = System.Drawing.SystemColors.Control
        Me.Command18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command18.Location = New System.Drawing.Point(109, 0)
        Me.Command18.Name = "Command18"
        Me.Command18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command18.Size = New System.Drawing.Size(85, 19)
        Me.Command18.TabIndex = 133
        Me.Command18.Text = "選択画像copy"
        Me.Command18.UseVisualStyleBackColor = False
        '
        'Command17
        '
        Me.Command17.BackColor = System.Drawing.SystemColors.Control
        Me.Command17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command17.Location = New System.Drawing.Point(83, 101)
        Me.Command17.Name = "Command17"
        Me.Command17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command17.Size = New System.Drawing.Size(65, 19)
        Me.Command17.TabIndex = 132
        Me.Command17.Text = "詳細copy"
        Me.Command17.UseVisualStyleBackColor = False
        '
        'Command16
        '
        Me.Command16.BackColor = System.Drawing.SystemColors.Control
        Me.Command16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command16.Location = New System.Drawing.Point(4, 101)
        Me.Command16.Name = "Command16"
        Me.Command16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command16.Size = New System.Drawing.Size(67, 19)
        Me.Command16.TabIndex = 130
        Me.Command16.Text = "表copy"
        Me.Command16.UseVisualStyleBackColor = False
        '
        'Command15
        '
        Me.Command15.BackColor = System.Drawing.SystemColors.Control
        Me.Command15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command15.Location = New System.Drawing.Point(154, 101)
        Me.Command15.Name = "Command15"
        Me.Command15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command15.Size = New System.Drawing.Size(79, 19)
        Me.Command15.TabIndex = 129
        Me.Command15.Text = "抵抗値検索"
        Me.Command15.UseVisualStyleBackColor = False
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.SystemColors.Window
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(59, 65)
        Me.Text7.MaxLength = 0
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(53, 19)
        Me.Text7.TabIndex = 120
        Me.Text7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text7.Visible = False
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.Command5)
        Me.Frame7.Controls.Add(Me.Text5)
        Me.Frame7.Controls.Add(Me._Text4_1)
        Me.Frame7.Controls.Add(Me._Text4_0)
        Me.Frame7.Controls.Add(Me.Label6)
        Me.Frame7.Controls.Add(Me.Label4)
        Me.Frame7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(782, 34)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(253, 43)
        Me.Frame7.TabIndex = 72
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "雷時刻指定"
        Me.Frame7.Visible = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(204, 16)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(45, 21)
        Me.Command5.TabIndex = 78
        Me.Command5.Text = "表示"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(156, 20)
        Me.Text5.MaxLength = 0
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(29, 19)
        Me.Text5.TabIndex = 76
        Me.Text5.Text = "120"
        Me.Text5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text4_1
        '
        Me._Text4_1.AcceptsReturn = True
        Me._Text4_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text4_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text4_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text4_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.SetIndex(Me._Text4_1, CType(1, Short))
        Me._Text4_1.Location = New System.Drawing.Point(84, 20)
        Me._Text4_1.MaxLength = 0
        Me._Text4_1.Name = "_Text4_1"
        Me._Text4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text4_1.Size = New System.Drawing.Size(53, 19)
        Me._Text4_1.TabIndex = 74
        Me._Text4_1.Text = "15:09:20"
        Me._Text4_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text4_0
        '
        Me._Text4_0.AcceptsReturn = True
        Me._Text4_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text4_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text4_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text4_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.SetIndex(Me._Text4_0, CType(0, Short))
        Me._Text4_0.Location = New System.Drawing.Point(4, 20)
        Me._Text4_0.MaxLength = 0
        Me._Text4_0.Name = "_Text4_0"
        Me._Text4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text4_0.Size = New System.Drawing.Size(73, 19)
        Me._Text4_0.TabIndex = 73
        Me._Text4_0.Text = "2002/10/02"
        Me._Text4_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(187, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 77
        Me.Label6.Text = "秒"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(140, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 75
        Me.Label4.Text = "±"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Command2)
        Me.Frame3.Controls.Add(Me._Text1_1)
        Me.Frame3.Controls.Add(Me._Text1_0)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(963, 83)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(221, 50)
        Me.Frame3.TabIndex = 54
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "電柱No検索"
        Me.Frame3.Visible = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(156, 16)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(57, 25)
        Me.Command2.TabIndex = 58
        Me.Command2.Text = "ジャンプ"
        Me.Command2.UseVisualStyleBackColor = False
        '
        '_Text1_1
        '
        Me._Text1_1.AcceptsReturn = True
        Me._Text1_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.SetIndex(Me._Text1_1, CType(1, Short))
        Me._Text1_1.Location = New System.Drawing.Point(88, 20)
        Me._Text1_1.MaxLength = 0
        Me._Text1_1.Name = "_Text1_1"
        Me._Text1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_1.Size = New System.Drawing.Size(65, 23)
        Me._Text1_1.TabIndex = 57
        Me._Text1_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text1_0
        '
        Me._Text1_0.AcceptsReturn = True
        Me._Text1_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.SetIndex(Me._Text1_0, CType(0, Short))
        Me._Text1_0.Location = New System.Drawing.Point(4, 20)
        Me._Text1_0.MaxLength = 0
        Me._Text1_0.Name = "_Text1_0"
        Me._Text1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_0.Size = New System.Drawing.Size(65, 23)
        Me._Text1_0.TabIndex = 55
        Me._Text1_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(72, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "－"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Button1)
        Me.Frame5.Controls.Add(Me._Command3_1)
        Me.Frame5.Controls.Add(Me._Command6_0)
        Me.Frame5.Controls.Add(Me.Text2)
        Me.Frame5.Controls.Add(Me._Command3_0)
        Me.Frame5.Controls.Add(Me.Label3)
        Me.Frame5.Controls.Add(Me.Label7)
        Me.Frame5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(427, 701)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(249, 54)
        Me.Frame5.TabIndex = 65
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "フィーダ抽出"
        Me.Frame5.Visible = False
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(144, 30)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(34, 19)
        Me.Button1.TabIndex = 116
        Me.Button1.Text = "ｸﾘｱ"
        Me.Button1.UseVisualStyleBackColor = True
        '
        '_Command3_1
        '
        Me._Command3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.SetIndex(Me._Command3_1, CType(1, Short))
        Me._Command3_1.Location = New System.Drawing.Point(180, 30)
        Me._Command3_1.Name = "_Command3_1"
        Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_1.Size = New System.Drawing.Size(61, 19)
        Me._Command3_1.TabIndex = 115
        Me._Command3_1.Text = "中心移動"
        Me._Command3_1.UseVisualStyleBackColor = False
        '
        '_Command6_0
        '
        Me._Command6_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command6_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.SetIndex(Me._Command6_0, CType(0, Short))
        Me._Command6_0.Location = New System.Drawing.Point(144, 9)
        Me._Command6_0.Name = "_Command6_0"
        Me._Command6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command6_0.Size = New System.Drawing.Size(35, 20)
        Me._Command6_0.TabIndex = 79
        Me._Command6_0.Text = "参照"
        Me._Command6_0.UseVisualStyleBackColor = False
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(79, 15)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(61, 23)
        Me.Text2.TabIndex = 67
        Me.Text2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Command3_0
        '
        Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.SetIndex(Me._Command3_0, CType(0, Short))
        Me._Command3_0.Location = New System.Drawing.Point(180, 8)
        Me._Command3_0.Name = "_Command3_0"
        Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_0.Size = New System.Drawing.Size(61, 20)
        Me._Command3_0.TabIndex = 66
        Me._Command3_0.Tag = "0"
        Me._Command3_0.Text = "選択"
        Me._Command3_0.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(3, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(76, 12)
        Me.Label3.TabIndex = 68
        Me.Label3.Text = "フィーダコード"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(5, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(74, 15)
        Me.Label7.TabIndex = 80
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Option1_15)
        Me.Frame1.Controls.Add(Me.Command1)
        Me.Frame1.Controls.Add(Me._Option1_14)
        Me.Frame1.Controls.Add(Me._Option1_13)
        Me.Frame1.Controls.Add(Me._Option1_11)
        Me.Frame1.Controls.Add(Me._Option1_10)
        Me.Frame1.Controls.Add(Me._Option1_9)
        Me.Frame1.Controls.Add(Me._Option1_0)
        Me.Frame1.Controls.Add(Me._Option1_12)
        Me.Frame1.Controls.Add(Me._Option1_8)
        Me.Frame1.Controls.Add(Me._Option1_7)
        Me.Frame1.Controls.Add(Me._Option1_6)
        Me.Frame1.Controls.Add(Me._Option1_5)
        Me.Frame1.Controls.Add(Me._Option1_4)
        Me.Frame1.Controls.Add(Me._Option1_3)
        Me.Frame1.Controls.Add(Me._Option1_2)
        Me.Frame1.Controls.Add(Me._Option1_1)
        Me.Frame1.Controls.Add(Me.Check1)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 20)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(478, 53)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        '
        '_Option1_15
        '
        Me._Option1_15.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_15.Enabled = False
        Me._Option1_15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_15, CType(14, Short))
        Me._Option1_15.Location = New System.Drawing.Point(372, 31)
        Me._Option1_15.Name = "_Option1_15"
        Me._Option1_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_15.Size = New System.Drawing.Size(43, 18)
        Me._Option1_15.TabIndex = 107
        Me._Option1_15.Text = "Z21"
        Me._Option1_15.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Enabled = False
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(432, 9)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(43, 37)
        Me.Command1.TabIndex = 9
        Me.Command1.Text = "表示"
        Me.Command1.UseVisualStyleBackColor = False
        '
        '_Option1_14
        '
        Me._Option1_14.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_14.Enabled = False
        Me._Option1_14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_14, CType(13, Short))
        Me._Option1_14.Location = New System.Drawing.Point(320, 32)
        Me._Option1_14.Name = "_Option1_14"
        Me._Option1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_14.Size = New System.Drawing.Size(43, 18)
        Me._Option1_14.TabIndex = 106
        Me._Option1_14.Text = "Z20"
        Me._Option1_14.UseVisualStyleBackColor = False
        '
        '_Option1_13
        '
        Me._Option1_13.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_13.Enabled = False
        Me._Option1_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_13, CType(12, Short))
        Me._Option1_13.Location = New System.Drawing.Point(270, 32)
        Me._Option1_13.Name = "_Option1_13"
        Me._Option1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_13.Size = New System.Drawing.Size(44, 18)
        Me._Option1_13.TabIndex = 105
        Me._Option1_13.Text = "Z19"
        Me._Option1_13.UseVisualStyleBackColor = False
        '
        '_Option1_11
        '
        Me._Option1_11.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_11, CType(11, Short))
        Me._Option1_11.Location = New System.Drawing.Point(223, 32)
        Me._Option1_11.Name = "_Option1_11"
        Me._Option1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_11.Size = New System.Drawing.Size(45, 18)
        Me._Option1_11.TabIndex = 104
        Me._Option1_11.Text = "Z18"
        Me._Option1_11.UseVisualStyleBackColor = False
        '
        '_Option1_10
        '
        Me._Option1_10.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_10, CType(10, Short))
        Me._Option1_10.Location = New System.Drawing.Point(172, 32)
        Me._Option1_10.Name = "_Option1_10"
        Me._Option1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_10.Size = New System.Drawing.Size(45, 18)
        Me._Option1_10.TabIndex = 64
        Me._Option1_10.Text = "Z17"
        Me._Option1_10.UseVisualStyleBackColor = False
        '
        '_Option1_9
        '
        Me._Option1_9.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_9, CType(9, Short))
        Me._Option1_9.Location = New System.Drawing.Point(123, 31)
        Me._Option1_9.Name = "_Option1_9"
        Me._Option1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_9.Size = New System.Drawing.Size(43, 20)
        Me._Option1_9.TabIndex = 63
        Me._Option1_9.Text = "Z16"
        Me._Option1_9.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Checked = True
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_0, CType(0, Short))
        Me._Option1_0.Location = New System.Drawing.Point(68, 12)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(47, 17)
        Me._Option1_0.TabIndex = 12
        Me._Option1_0.TabStop = True
        Me._Option1_0.Text = "全道"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        '_Option1_12
        '
        Me._Option1_12.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_12, CType(20, Short))
        Me._Option1_12.Location = New System.Drawing.Point(4, 12)
        Me._Option1_12.Name = "_Option1_12"
        Me._Option1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_12.Size = New System.Drawing.Size(65, 17)
        Me._Option1_12.TabIndex = 15
        Me._Option1_12.Text = "1/320万"
        Me._Option1_12.UseVisualStyleBackColor = False
        '
        '_Option1_8
        '
        Me._Option1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_8, CType(8, Short))
        Me._Option1_8.Location = New System.Drawing.Point(68, 33)
        Me._Option1_8.Name = "_Option1_8"
        Me._Option1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_8.Size = New System.Drawing.Size(44, 18)
        Me._Option1_8.TabIndex = 11
        Me._Option1_8.Text = "Z15"
        Me._Option1_8.UseVisualStyleBackColor = False
        '
        '_Option1_7
        '
        Me._Option1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_7, CType(7, Short))
        Me._Option1_7.Location = New System.Drawing.Point(4, 33)
        Me._Option1_7.Name = "_Option1_7"
        Me._Option1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_7.Size = New System.Drawing.Size(56, 21)
        Me._Option1_7.TabIndex = 8
        Me._Option1_7.Text = "Z14"
        Me._Option1_7.UseVisualStyleBackColor = False
        '
        '_Option1_6
        '
        Me._Option1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_6, CType(6, Short))
        Me._Option1_6.Location = New System.Drawing.Point(344, 10)
        Me._Option1_6.Name = "_Option1_6"
        Me._Option1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_6.Size = New System.Drawing.Size(49, 17)
        Me._Option1_6.TabIndex = 7
        Me._Option1_6.Text = "Z13"
        Me._Option1_6.UseVisualStyleBackColor = False
        '
        '_Option1_5
        '
        Me._Option1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_5, CType(5, Short))
        Me._Option1_5.Location = New System.Drawing.Point(300, 11)
        Me._Option1_5.Name = "_Option1_5"
        Me._Option1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_5.Size = New System.Drawing.Size(53, 17)
        Me._Option1_5.TabIndex = 6
        Me._Option1_5.Text = "Z12"
        Me._Option1_5.UseVisualStyleBackColor = False
        '
        '_Option1_4
        '
        Me._Option1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_4, CType(4, Short))
        Me._Option1_4.Location = New System.Drawing.Point(256, 9)
        Me._Option1_4.Name = "_Option1_4"
        Me._Option1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_4.Size = New System.Drawing.Size(49, 20)
        Me._Option1_4.TabIndex = 5
        Me._Option1_4.Text = "Z11"
        Me._Option1_4.UseVisualStyleBackColor = False
        '
        '_Option1_3
        '
        Me._Option1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_3, CType(3, Short))
        Me._Option1_3.Location = New System.Drawing.Point(203, 11)
        Me._Option1_3.Name = "_Option1_3"
        Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_3.Size = New System.Drawing.Size(47, 15)
        Me._Option1_3.TabIndex = 4
        Me._Option1_3.Text = "Z10"
        Me._Option1_3.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_2, CType(2, Short))
        Me._Option1_2.Location = New System.Drawing.Point(159, 12)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(51, 16)
        Me._Option1_2.TabIndex = 3
        Me._Option1_2.Text = "Z9"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_1, CType(1, Short))
        Me._Option1_1.Location = New System.Drawing.Point(115, 12)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(47, 16)
        Me._Option1_1.TabIndex = 2
        Me._Option1_1.Text = "Z8"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Enabled = False
        Me.Check1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(394, 10)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(42, 18)
        Me.Check1.TabIndex = 14
        Me.Check1.Text = "×2"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame9.Controls.Add(Me.DGV3)
        Me.Frame9.Controls.Add(Me.DGV2)
        Me.Frame9.Controls.Add(Me.Command12)
        Me.Frame9.Controls.Add(Me.Command10)
        Me.Frame9.Controls.Add(Me._Label11_3)
        Me.Frame9.Controls.Add(Me._Label9_4)
        Me.Frame9.Controls.Add(Me._Label10_4)
        Me.Frame9.Controls.Add(Me._Label11_2)
        Me.Frame9.Controls.Add(Me._Label9_3)
        Me.Frame9.Controls.Add(Me._Label10_3)
        Me.Frame9.Controls.Add(Me._Label11_1)
        Me.Frame9.Controls.Add(Me._Label9_2)
        Me.Frame9.Controls.Add(Me._Label10_2)
        Me.Frame9.Controls.Add(Me._Label11_0)
        Me.Frame9.Controls.Add(Me._Label9_1)
        Me.Frame9.Controls.Add(Me._Label10_1)
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(970, 135)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(266, 355)
        Me.Frame9.TabIndex = 90
        Me.Frame9.TabStop = False
        Me.Frame9.Text = "指定範囲設備詳細"
        Me.Frame9.Visible = False
        '
        'DGV3
        '
        Me.DGV3.AllowUserToAddRows = False
        Me.DGV3.AllowUserToDeleteRows = False
        Me.DGV3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.P1, Me.P2, Me.P3, Me.P4, Me.Column7})
        Me.DGV3.Location = New System.Drawing.Point(3, 198)
        Me.DGV3.Name = "DGV3"
        Me.DGV3.ReadOnly = True
        Me.DGV3.RowHeadersWidth = 20
        Me.DGV3.RowTemplate.Height = 21
        Me.DGV3.Size = New System.Drawing.Size(256, 151)
        Me.DGV3.TabIndex = 118
        '
        'P1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.P1.DefaultCellStyle = DataGridViewCellStyle1
        Me.P1.FillWeight = 60.0!
        Me.P1.HeaderText = "材質"
        Me.P1.Name = "P1"
        Me.P1.ReadOnly = True
        Me.P1.Width = 55
        '
        'P2
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.P2.DefaultCellStyle = DataGridViewCellStyle2
        Me.P2.HeaderText = "配電"
        Me.P2.Name = "P2"
        Me.P2.ReadOnly = True
        Me.P2.Width = 55
        '
        'P3
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.P3.DefaultCellStyle = DataGridViewCellStyle3
        Me.P3.HeaderText = "NTT"
        Me.P3.Name = "P3"
        Me.P3.ReadOnly = True
        Me.P3.Width = 50
        '
        'P4
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.P4.DefaultCellStyle = DataGridViewCellStyle4
        Me.P4.HeaderText = "他"
        Me.P4.Name = "P4"
        Me.P4.ReadOnly = True
        Me.P4.Width = 30
        '
        'Column7
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column7.FillWeight = 55.0!
        Me.Column7.HeaderText = "支柱"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 55
        '
        'DGV2
        '
        Me.DGV2.AllowUserToAddRows = False
        Me.DGV2.AllowUserToDeleteRows = False
        Me.DGV2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column5, Me.Column6})
        Me.DGV2.Location = New System.Drawing.Point(3, 48)
        Me.DGV2.Name = "DGV2"
        Me.DGV2.ReadOnly = True
        Me.DGV2.RowHeadersWidth = 20
        Me.DGV2.RowTemplate.Height = 21
        Me.DGV2.Size = New System.Drawing.Size(256, 151)
        Me.DGV2.TabIndex = 117
        '
        'Column4
        '
        Me.Column4.FillWeight = 60.0!
        Me.Column4.HeaderText = "ﾌｨｰﾀﾞNo."
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 80
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 80
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 80
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.SystemColors.Control
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(192, 29)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(61, 19)
        Me.Command12.TabIndex = 116
        Me.Command12.Text = "DTcopy"
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(192, 9)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(61, 20)
        Me.Command10.TabIndex = 91
        Me.Command10.Text = "閉じる"
        Me.Command10.UseVisualStyleBackColor = False
        '
        '_Label11_3
        '
        Me._Label11_3.AutoSize = True
        Me._Label11_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.SetIndex(Me._Label11_3, CType(3, Short))
        Me._Label11_3.Location = New System.Drawing.Point(107, 30)
        Me._Label11_3.Name = "_Label11_3"
        Me._Label11_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_3.Size = New System.Drawing.Size(29, 12)
        Me._Label11_3.TabIndex = 103
        Me._Label11_3.Text = "灯力"
        '
        '_Label9_4
        '
        Me._Label9_4.BackColor = System.Drawing.Color.Cyan
        Me._Label9_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label9_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label9_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.SetIndex(Me._Label9_4, CType(4, Short))
        Me._Label9_4.Location = New System.Drawing.Point(140, 28)
        Me._Label9_4.Name = "_Label9_4"
        Me._Label9_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label9_4.Size = New System.Drawing.Size(33, 17)
        Me._Label9_4.TabIndex = 102
        Me._Label9_4.Text = "0"
        Me._Label9_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label10_4
        '
        Me._Label10_4.AutoSize = True
        Me._Label10_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.SetIndex(Me._Label10_4, CType(4, Short))
        Me._Label10_4.Location = New System.Drawing.Point(176, 30)
        Me._Label10_4.Name = "_Label10_4"
        Me._Label10_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_4.Size = New System.Drawing.Size(11, 12)
        Me._Label10_4.TabIndex = 101
        Me._Label10_4.Text = "k"
        '
        '_Label11_2
        '
        Me._Label11_2.AutoSize = True
        Me._Label11_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.SetIndex(Me._Label11_2, CType(2, Short))
        Me._Label11_2.Location = New System.Drawing.Point(108, 14)
        Me._Label11_2.Name = "_Label11_2"
        Me._Label11_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_2.Size = New System.Drawing.Size(29, 12)
        Me._Label11_2.TabIndex = 100
        Me._Label11_2.Text = "動力"
        '
        '_Label9_3
        '
        Me._Label9_3.BackColor = System.Drawing.Color.Cyan
        Me._Label9_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label9_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label9_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.SetIndex(Me._Label9_3, CType(3, Short))
        Me._Label9_3.Location = New System.Drawing.Point(140, 12)
        Me._Label9_3.Name = "_Label9_3"
        Me._Label9_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label9_3.Size = New System.Drawing.Size(33, 17)
        Me._Label9_3.TabIndex = 99
        Me._Label9_3.Text = "0"
        Me._Label9_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label10_3
        '
        Me._Label10_3.AutoSize = True
        Me._Label10_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.SetIndex(Me._Label10_3, CType(3, Short))
        Me._Label10_3.Location = New System.Drawing.Point(176, 14)
        Me._Label10_3.Name = "_Label10_3"
        Me._Label10_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_3.Size = New System.Drawing.Size(11, 12)
        Me._Label10_3.TabIndex = 98
        Me._Label10_3.Text = "k"
        '
        '_Label11_1
        '
        Me._Label11_1.AutoSize = True
        Me._Label11_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.SetIndex(Me._Label11_1, CType(1, Short))
        Me._Label11_1.Location = New System.Drawing.Point(6, 32)
        Me._Label11_1.Name = "_Label11_1"
        Me._Label11_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_1.Size = New System.Drawing.Size(41, 12)
        Me._Label11_1.TabIndex = 97
        Me._Label11_1.Text = "低圧柱"
        '
        '_Label9_2
        '
        Me._Label9_2.BackColor = System.Drawing.Color.Cyan
        Me._Label9_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label9_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label9_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.SetIndex(Me._Label9_2, CType(2, Short))
        Me._Label9_2.Location = New System.Drawing.Point(48, 28)
        Me._Label9_2.Name = "_Label9_2"
        Me._Label9_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label9_2.Size = New System.Drawing.Size(33, 17)
        Me._Label9_2.TabIndex = 96
        Me._Label9_2.Text = "0"
        Me._Label9_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label10_2
        '
        Me._Label10_2.AutoSize = True
        Me._Label10_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.SetIndex(Me._Label10_2, CType(2, Short))
        Me._Label10_2.Location = New System.Drawing.Point(84, 30)
        Me._Label10_2.Name = "_Label10_2"
        Me._Label10_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_2.Size = New System.Drawing.Size(17, 12)
        Me._Label10_2.TabIndex = 95
        Me._Label10_2.Text = "基"
        '
        '_Label11_0
        '
        Me._Label11_0.AutoSize = True
        Me._Label11_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.SetIndex(Me._Label11_0, CType(0, Short))
        Me._Label11_0.Location = New System.Drawing.Point(6, 16)
        Me._Label11_0.Name = "_Label11_0"
        Me._Label11_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_0.Size = New System.Drawing.Size(41, 12)
        Me._Label11_0.TabIndex = 94
        Me._Label11_0.Text = "高圧柱"
        '
        '_Label9_1
        '
        Me._Label9_1.BackColor = System.Drawing.Color.Cyan
        Me._Label9_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label9_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label9_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.SetIndex(Me._Label9_1, CType(1, Short))
        Me._Label9_1.Location = New System.Drawing.Point(48, 12)
        Me._Label9_1.Name = "_Label9_1"
        Me._Label9_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label9_1.Size = New System.Drawing.Size(33, 17)
        Me._Label9_1.TabIndex = 93
        Me._Label9_1.Text = "0"
        Me._Label9_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label10_1
        '
        Me._Label10_1.AutoSize = True
        Me._Label10_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.SetIndex(Me._Label10_1, CType(1, Short))
        Me._Label10_1.Location = New System.Drawing.Point(84, 14)
        Me._Label10_1.Name = "_Label10_1"
        Me._Label10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_1.Size = New System.Drawing.Size(17, 12)
        Me._Label10_1.TabIndex = 92
        Me._Label10_1.Text = "基"
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame10.Controls.Add(Me.CheckBox1)
        Me.Frame10.Controls.Add(Me.Command11)
        Me.Frame10.Controls.Add(Me._Text6_2)
        Me.Frame10.Controls.Add(Me._Text6_1)
        Me.Frame10.Controls.Add(Me._Text6_0)
        Me.Frame10.Controls.Add(Me._Label12_2)
        Me.Frame10.Controls.Add(Me._Label12_1)
        Me.Frame10.Controls.Add(Me._Label12_0)
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(556, 351)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(261, 55)
        Me.Frame10.TabIndex = 107
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "平面直角座標位置検索"
        Me.Frame10.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(177, 8)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(84, 16)
        Me.CheckBox1.TabIndex = 115
        Me.CheckBox1.Text = "世界測地系"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.SystemColors.Control
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(207, 24)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(45, 25)
        Me.Command11.TabIndex = 114
        Me.Command11.Text = "検索"
        Me.Command11.UseVisualStyleBackColor = False
        '
        '_Text6_2
        '
        Me._Text6_2.AcceptsReturn = True
        Me._Text6_2.BackColor = System.Drawing.SystemColors.Window
        Me._Text6_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text6_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.SetIndex(Me._Text6_2, CType(2, Short))
        Me._Text6_2.Location = New System.Drawing.Point(132, 27)
        Me._Text6_2.MaxLength = 0
        Me._Text6_2.Name = "_Text6_2"
        Me._Text6_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text6_2.Size = New System.Drawing.Size(69, 19)
        Me._Text6_2.TabIndex = 113
        Me._Text6_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text6_1
        '
        Me._Text6_1.AcceptsReturn = True
        Me._Text6_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text6_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text6_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.SetIndex(Me._Text6_1, CType(1, Short))
        Me._Text6_1.Location = New System.Drawing.Point(56, 27)
        Me._Text6_1.MaxLength = 0
        Me._Text6_1.Name = "_Text6_1"
        Me._Text6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text6_1.Size = New System.Drawing.Size(69, 19)
        Me._Text6_1.TabIndex = 112
        Me._Text6_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text6_0
        '
        Me._Text6_0.AcceptsReturn = True
        Me._Text6_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text6_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text6_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.SetIndex(Me._Text6_0, CType(0, Short))
        Me._Text6_0.Location = New System.Drawing.Point(8, 27)
        Me._Text6_0.MaxLength = 0
        Me._Text6_0.Name = "_Text6_0"
        Me._Text6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text6_0.Size = New System.Drawing.Size(37, 19)
        Me._Text6_0.TabIndex = 111
        Me._Text6_0.Text = "12"
        Me._Text6_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Label12_2
        '
        Me._Label12_2.AutoSize = True
        Me._Label12_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.SetIndex(Me._Label12_2, CType(2, Short))
        Me._Label12_2.Location = New System.Drawing.Point(160, 15)
        Me._Label12_2.Name = "_Label12_2"
        Me._Label12_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_2.Size = New System.Drawing.Size(17, 12)
        Me._Label12_2.TabIndex = 110
        Me._Label12_2.Text = "Ｙ"
        '
        '_Label12_1
        '
        Me._Label12_1.AutoSize = True
        Me._Label12_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.SetIndex(Me._Label12_1, CType(1, Short))
        Me._Label12_1.Location = New System.Drawing.Point(80, 15)
        Me._Label12_1.Name = "_Label12_1"
        Me._Label12_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_1.Size = New System.Drawing.Size(17, 12)
        Me._Label12_1.TabIndex = 109
        Me._Label12_1.Text = "Ｘ"
        '
        '_Label12_0
        '
        Me._Label12_0.AutoSize = True
        Me._Label12_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.SetIndex(Me._Label12_0, CType(0, Short))
        Me._Label12_0.Location = New System.Drawing.Point(8, 15)
        Me._Label12_0.Name = "_Label12_0"
        Me._Label12_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_0.Size = New System.Drawing.Size(41, 12)
        Me._Label12_0.TabIndex = 108
        Me._Label12_0.Text = "系番号"
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me._Command13_3)
    End Sub
#End Region
End Class
