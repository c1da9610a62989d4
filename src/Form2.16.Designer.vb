Partial Class Form2
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))


        Panel1.Controls.Add(_Label5_116)
        Panel1.Controls.Add(_Label5_115)
        Panel1.Controls.Add(_Label5_114)
        Panel1.Controls.Add(_Label5_113)
        Panel1.Controls.Add(_Label5_112)
        Panel1.Controls.Add(_Label5_111)
        Panel1.Controls.Add(_Label5_110)
        Panel1.Controls.Add(_Label5_109)
        Panel1.Controls.Add(_Label5_108)
        Panel1.Controls.Add(_Label5_107)
        Panel1.Controls.Add(_Label5_106)
        Panel1.Controls.Add(_Label5_105)
        Panel1.Controls.Add(_Label5_104)
        Panel1.Controls.Add(_Label5_103)
        Panel1.Controls.Add(_Label5_102)
        Panel1.Controls.Add(_Label5_101)
        Panel1.Controls.Add(_Label5_100)
        Panel1.Controls.Add(_Label5_99)
        Panel1.Controls.Add(_Label5_98)
        Panel1.Controls.Add(_Label5_97)
        Panel1.Controls.Add(_Label5_96)
        Panel1.Controls.Add(_Label5_95)
        Panel1.Controls.Add(_Label5_94)
        Panel1.Controls.Add(_Label5_93)
        Panel1.Controls.Add(_Label5_92)
        Panel1.Controls.Add(_Label5_91)
        Panel1.Controls.Add(_Label5_90)
        Panel1.Controls.Add(_Label5_89)
        Panel1.Controls.Add(_Label5_88)
        Panel1.Controls.Add(_Label5_87)
        Panel1.Controls.Add(_Label5_86)
        Panel1.Controls.Add(_Label5_85)
        Panel1.Controls.Add(_Label5_84)
        Panel1.Controls.Add(_Label5_83)
        Panel1.Controls.Add(_Label5_82)
        Panel1.Controls.Add(_Label5_81)
        Panel1.Controls.Add(_Label5_80)
        Panel1.Controls.Add(_Label5_79)
        Panel1.Controls.Add(_Label5_78)
        Panel1.Controls.Add(_Label5_77)
        Panel1.Controls.Add(_Label5_76)
        Panel1.Controls.Add(_Label5_75)
        Panel1.Controls.Add(_Label5_74)
        Panel1.Controls.Add(_Label5_73)
        Panel1.Controls.Add(_Label5_72)
        Panel1.Controls.Add(_Label5_71)
        Panel1.Controls.Add(_Label5_70)
        Panel1.Controls.Add(_Label5_69)
        Panel1.Controls.Add(_Label5_68)
        Panel1.Controls.Add(_Label5_67)
        Panel1.Controls.Add(_Label5_66)
        Panel1.Controls.Add(_Label5_65)
        Panel1.Controls.Add(_Label5_64)
        Panel1.Controls.Add(_Label5_63)
        Panel1.Controls.Add(_Label5_62)
        Panel1.Controls.Add(_Label5_61)
        Panel1.Controls.Add(_Label5_60)
        Panel1.Controls.Add(_Label5_59)
        Panel1.Controls.Add(_Label5_58)
        Panel1.Controls.Add(_Label5_57)
        Panel1.Controls.Add(_Label5_56)
        Panel1.Controls.Add(_Label5_55)
        Panel1.Controls.Add(_Label5_54)
        Panel1.Controls.Add(_Label5_53)
        Panel1.Controls.Add(_Label5_52)
        Panel1.Controls.Add(_Label5_51)
        Panel1.Controls.Add(_Label5_50)
        Panel1.Controls.Add(_Label5_49)
        Panel1.Controls.Add(_Label5_48)
        Panel1.Controls.Add(_Label5_47)
        Panel1.Controls.Add(_Label5_46)
        Panel1.Controls.Add(_Label5_45)
        Panel1.Controls.Add(_Label5_44)
        Panel1.Controls.Add(_Label5_43)
        Panel1.Controls.Add(_Label5_42)
        Panel1.Controls.Add(_Label5_41)
        Panel1.Controls.Add(_Label5_40)
        Panel1.Controls.Add(_Label5_39)
        Panel1.Controls.Add(_Label5_38)
        Panel1.Controls.Add(_Label5_37)
        Panel1.Controls.Add(_Label5_36)
        Panel1.Controls.Add(_Label5_35)
        Panel1.Controls.Add(_Label5_34)
        Panel1.Controls.Add(_Label5_32)
        Panel1.Controls.Add(_Label5_31)
        Panel1.Controls.Add(_Label5_30)
        Panel1.Controls.Add(_Label5_29)
        Panel1.Controls.Add(_Label5_28)
        Panel1.Controls.Add(_Label5_27)
        Panel1.Controls.Add(_Label5_26)
        Panel1.Controls.Add(_Label5_25)
        Panel1.Controls.Add(_Label5_24)
        Panel1.Controls.Add(_Label5_23)
        Panel1.Controls.Add(_Label5_22)
        Panel1.Controls.Add(_Label5_21)
        Panel1.Controls.Add(_Label5_20)
        Panel1.Controls.Add(_Label5_19)
        Panel1.Controls.Add(_Label5_18)
        Panel1.Controls.Add(_Label5_17)
        Panel1.Controls.Add(_Label5_16)
        Panel1.Controls.Add(_Label5_15)
        Panel1.Controls.Add(_Label5_14)
        Panel1.Controls.Add(_Label5_13)
        Panel1.Controls.Add(_Label5_12)
        Panel1.Controls.Add(_Label5_11)
        Panel1.Controls.Add(_Label5_10)
        Panel1.Controls.Add(_Label5_9)
        Panel1.Controls.Add(_Label5_8)
        Panel1.Controls.Add(_Label5_7)
        Panel1.Controls.Add(_Label5_6)
        Panel1.Controls.Add(_Label5_5)
        Panel1.Controls.Add(_Label5_4)
        Panel1.Controls.Add(_Label5_3)
        Panel1.Controls.Add(_Label5_2)
        Panel1.Controls.Add(_Label5_1)
        Panel1.Controls.Add(_Label5_0)
        Panel1.Controls.Add(Picture1)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel1.Location = New System.Drawing.Point(4, 84)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel1.Size = New System.Drawing.Size(539, 364)
        Me.Panel1.TabIndex = 0
        Me.Panel1.TabStop = True
        Me.PictureBox11.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox11.Location = New System.Drawing.Point(340, 21)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(140, 137)
        Me.PictureBox11.TabIndex = 348
        Me.PictureBox11.TabStop = False
        Me.PictureBox11.Visible = False
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox7.Location = New System.Drawing.Point(418, 98)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(62, 97)
        Me.PictureBox7.TabIndex = 165
        Me.PictureBox7.TabStop = False
        Me.PictureBox7.Visible = False
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox8.Location = New System.Drawing.Point(238, 134)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(60, 40)
        Me.PictureBox8.TabIndex = 166
        Me.PictureBox8.TabStop = False
        Me.PictureBox8.Visible = False
        Me.Command14.BackColor = System.Drawing.SystemColors.Control
        Me.Command14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command14.Location = New System.Drawing.Point(268, 221)
        Me.Command14.Name = "Command14"
        Me.Command14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command14.Size = New System.Drawing.Size(64, 19)
        Me.Command14.TabIndex = 124
        Me.Command14.Text = "携帯URL"
        Me.Command14.UseVisualStyleBackColor = False
        Me.Command14.Visible = False
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label60)
        Me.GroupBox2.Controls.Add(Me.Label53)
        Me.GroupBox2.Controls.Add(Me.Label47)
        Me.GroupBox2.Controls.Add(Me.Label46)
        Me.GroupBox2.Controls.Add(Me.Button17)
        Me.GroupBox2.Controls.Add(Me.Label44)
        Me.GroupBox2.Controls.Add(Me.Button12)
        Me.GroupBox2.Controls.Add(Me.Button11)
        Me.GroupBox2.Controls.Add(Me.Label45)
        Me.GroupBox2.Location = New System.Drawing.Point(367, 447)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(465, 173)
        Me.GroupBox2.TabIndex = 148
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "お知らせ"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.Location = New System.Drawing.Point(66, 76)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(343, 16)
        Me.Label29.TabIndex = 12
        Me.Label29.Text = "報告書を見るのは大変なので重要な部分を紹介"
        Me.Label29.Visible = False
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Purple
        Me.Label60.Location = New System.Drawing.Point(11, 24)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(296, 16)
        Me.Label60.TabIndex = 11
        Me.Label60.Text = "『マップ表示位置微調整』機能を追加"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Red
        Me.Label53.Location = New System.Drawing.Point(26, 57)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(389, 19)
        Me.Label53.TabIndex = 9
        Me.Label53.Text = "マップだけ表示位置を少し移動させる機能"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(0, 72)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(0, 13)
        Me.Label47.TabIndex = 8
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(10, 96)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(449, 19)
        Me.Label46.TabIndex = 6
        Me.Label46.Text = "地番図などの表示位置が合わないときなど・・・"
        '
        'Button17
        '
        Me.Button17.AutoSize = True
        Me.Button17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Button17.Location = New System.Drawing.Point(1, 140)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(197, 25)
        Me.Button17.TabIndex = 7
        Me.Button17.Text = "総研ＮＷ技術Ｇ(配電担当)ＨＰ"
        Me.Button17.UseVisualStyleBackColor = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Red
        Me.Label44.Location = New System.Drawing.Point(9, 54)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(0, 12)
        Me.Label44.TabIndex = 4
        Me.Label44.Visible = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Button12.Location = New System.Drawing.Point(393, 142)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(66, 26)
        Me.Button12.TabIndex = 2
        Me.Button12.Text = "閉じる"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.AutoSize = True
        Me.Button11.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Button11.Location = New System.Drawing.Point(199, 139)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(183, 25)
        Me.Button11.TabIndex = 1
        Me.Button11.Text = "『マップ表示位置微調整』のHP"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.Label45.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(340, 121)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(101, 15)
        Me.Label45.TabIndex = 5
        Me.Label45.Text = "詳しくはＨＰで"
        '
        'MapTimer
        '
        Me.MapTimer.Interval = 1000
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.SystemColors.Control
        Me.Frame14.Controls.Add(Me.Label26)
        Me.Frame14.Controls.Add(Me.TextBox8)
        Me.Frame14.Controls.Add(Me.TextBox7)
        Me.Frame14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(804, 88)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(153, 45)
        Me.Frame14.TabIndex = 147
        Me.Frame14.TabStop = False
        Me.Frame14.Text = "電線表示施設年"
        Me.Frame14.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(68, 23)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(22, 15)
        Me.Label26.TabIndex = 73
        Me.Label26.Text = "～"
        '
        'TextBox8
        '
        Me.TextBox8.AcceptsReturn = True
        Me.TextBox8.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox8.Location = New System.Drawing.Point(91, 19)
        Me.TextBox8.MaxLength = 0
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox8.Size = New System.Drawing.Size(53, 20)
        Me.TextBox8.TabIndex = 72
        Me.TextBox8.Text = "2050"
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox7
        '
        Me.TextBox7.AcceptsReturn = True
        Me.TextBox7.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox7.Location = New System.Drawing.Point(12, 20)
        Me.TextBox7.MaxLength = 0
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox7.Size = New System.Drawing.Size(53, 20)
        Me.TextBox7.TabIndex = 71
        Me.TextBox7.Text = "1900"
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GPSTimer
        '
        Me.GPSTimer.Interval = 5000
        '
        'Frame15
        '
        Me.Frame15.Controls.Add(Me.Button18)
        Me.Frame15.Controls.Add(Me.Button16)
        Me.Frame15.Controls.Add(Me.Button15)
        Me.Frame15.Controls.Add(Me.SoRutL2)
        Me.Frame15.Controls.Add(Me.SoRutL1)
        Me.Frame15.Controls.Add(Me.RadioButton2)
        Me.Frame15.Controls.Add(Me.RadioButton1)
        Me.Frame15.Location = New System.Drawing.Point(951, 564)
        Me.Frame15.Name = "Frame15"
        Me.Frame15.Size = New System.Drawing.Size(262, 79)
        Me.Frame15.TabIndex = 150
        Me.Frame15.TabStop = False
        Me.Frame15.Text = "送電線ルート座標検索"
        Me.Frame15.Visible = False
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(189, 10)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(64, 32)
        Me.Button18.TabIndex = 6
        Me.Button18.Text = "ドローンExcel"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(27, 57)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(64, 19)
        Me.Button16.TabIndex = 5
        Me.Button16.Text = "クリア"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Enabled = False
        Me.Button15.Location = New System.Drawing.Point(105, 53)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(142, 22)
        Me.Button15.TabIndex = 4
        Me.Button15.Text = "クリップボード出力"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'SoRutL2
        '
        Me.SoRutL2.AutoSize = True
        Me.SoRutL2.Location = New System.Drawing.Point(73, 42)
        Me.SoRutL2.Name = "SoRutL2"
        Me.SoRutL2.Size = New System.Drawing.Size(41, 12)
        Me.SoRutL2.TabIndex = 3
        Me.SoRutL2.Text = "鉄塔No"
        '
        'SoRutL1
        '
        Me.SoRutL1.AutoSize = True
        Me.SoRutL1.Location = New System.Drawing.Point(73, 20)
        Me.SoRutL1.Name = "SoRutL1"
        Me.SoRutL1.Size = New System.Drawing.Size(41, 12)
        Me.SoRutL1.TabIndex = 2
        Me.SoRutL1.Text = "鉄塔No"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(6, 40)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(47, 16)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "終了"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(6, 18)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(47, 16)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "開始"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Frame16
        '
        Me.Frame16.Controls.Add(Me.Button29)
        Me.Frame16.Controls.Add(Me.TBy)
        Me.Frame16.Controls.Add(Me.TBx)
        Me.Frame16.Controls.Add(Me.CheckBox7)
        Me.Frame16.Controls.Add(Me.Dx)
        Me.Frame16.Controls.Add(Me.Label28)
        Me.Frame16.Controls.Add(Me.Pi9_V)
        Me.Frame16.Controls.Add(Me.TextBox19)
        Me.Frame16.Controls.Add(Me.Button14)
        Me.Frame16.Controls.Add(Me.CheckBox6)
        Me.Frame16.Controls.Add(Me.CheckBox5)
        Me.Frame16.Controls.Add(Me.CheckBox4)
        Me.Frame16.Controls.Add(Me.Button28)
        Me.Frame16.Controls.Add(Me.CheckBox3)
        Me.Frame16.Controls.Add(Me.Button24)
        Me.Frame16.Controls.Add(Me.Button23)
        Me.Frame16.Controls.Add(Me.Button22)
        Me.Frame16.Controls.Add(Me.Button19)
        Me.Frame16.Controls.Add(Me.Button20)
        Me.Frame16.Controls.Add(Me.Label51)
        Me.Frame16.Controls.Add(Me.Label50)
        Me.Frame16.Controls.Add(Me.TextBox12)
        Me.Frame16.Controls.Add(Me.TextBox13)
        Me.Frame16.Controls.Add(Me.Label49)
        Me.Frame16.Controls.Add(Me.TextBox9)
        Me.Frame16.Controls.Add(Me.TextBox10)
        Me.Frame16.Controls.Add(Me.TextBox11)
        Me.Frame16.Controls.Add(Me.Label27)
        Me.Frame16.Controls.Add(Me.Label43)
        Me.Frame16.Controls.Add(Me.Label48)
        Me.Frame16.Controls.Add(Me.Button21)
        Me.Frame16.Location = New System.Drawing.Point(939, 649)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.Size = New System.Drawing.Size(308, 143)
        Me.Frame16.TabIndex = 151
        Me.Frame16.TabStop = False
        Me.Frame16.Text = "地番図投影"
        Me.Frame16.Visible = False
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(267, 170)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(40, 20)
        Me.Button29.TabIndex = 147
        Me.Button29.Text = "上書"
        Me.Button29.UseVisualStyleBackColor = True
        Me.Button29.Visible = False
        '
        'TBy
        '
        Me.TBy.Location = New System.Drawing.Point(230, 169)
        Me.TBy.Name = "TBy"
        Me.TBy.Size = New System.Drawing.Size(35, 19)
        Me.TBy.TabIndex = 146
        Me.TBy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TBx
        '
        Me.TBx.Location = New System.Drawing.Point(191, 169)
        Me.TBx.Name = "TBx"
        Me.TBx.Size = New System.Drawing.Size(35, 19)
        Me.TBx.TabIndex = 145
        Me.TBx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(101, 171)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(84, 16)
        Me.CheckBox7.TabIndex = 144
        Me.CheckBox7.Text = "傾斜地番図"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'Dx
        '
        Me.Dx.AutoSize = True
        Me.Dx.Location = New System.Drawing.Point(90, 173)
        Me.Dx.Name = "Dx"
        Me.Dx.Size = New System.Drawing.Size(11, 12)
        Me.Dx.TabIndex = 143
        Me.Dx.Text = "0"
        Me.Dx.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(69, 175)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(23, 12)
        Me.Label28.TabIndex = 142
        Me.Label28.Text = "Dx="
        Me.Label28.Visible = False
        '
        'Pi9_V
        '
        Me.Pi9_V.AutoSize = True
        Me.Pi9_V.Location = New System.Drawing.Point(10, 175)
        Me.Pi9_V.Name = "Pi9_V"
        Me.Pi9_V.Size = New System.Drawing.Size(66, 16)
        Me.Pi9_V.TabIndex = 141
        Me.Pi9_V.Text = "PNG表示"
        Me.Pi9_V.UseVisualStyleBackColor = True
        '
        'TextBox19
        '
        Me.TextBox19.Enabled = False
        Me.TextBox19.Location = New System.Drawing.Point(78, 146)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(131, 19)
        Me.TextBox19.TabIndex = 140
        Me.TextBox19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(5, 145)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(64, 22)
        Me.Button14.TabIndex = 139
        Me.Button14.Text = "PNG読込"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(228, 124)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox6.TabIndex = 138
        Me.CheckBox6.Text = "線を太く"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(132, 122)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(90, 16)
        Me.CheckBox5.TabIndex = 137
        Me.CheckBox5.Text = "複数Map表示"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(14, 122)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(114, 16)
        Me.CheckBox4.TabIndex = 136
        Me.CheckBox4.Text = "Map範囲のみ表示"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(261, 145)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(36, 19)
        Me.Button28.TabIndex = 135
        Me.Button28.Text = "OCR"
        Me.Button28.UseVisualStyleBackColor = True
        Me.Button28.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Location = New System.Drawing.Point(12, 100)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(228, 16)
        Me.CheckBox3.TabIndex = 134
        Me.CheckBox3.Text = "サーバーへ保存・サーバーデータ表示"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.AutoSize = True
        Me.Button24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button24.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button24.Location = New System.Drawing.Point(6, 52)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(66, 26)
        Me.Button24.TabIndex = 133
        Me.Button24.Text = "表示色"
        Me.Button24.UseVisualStyleBackColor = False
        '
        'Button23
        '
        Me.Button23.AutoSize = True
        Me.Button23.Location = New System.Drawing.Point(245, 32)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(49, 25)
        Me.Button23.TabIndex = 132
        Me.Button23.Text = "読込"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.AutoSize = True
        Me.Button22.Location = New System.Drawing.Point(245, 7)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(49, 25)
        Me.Button22.TabIndex = 131
        Me.Button22.Text = "保存"
        Me.Button22.UseVisualStyleBackColor = True
        Me.Button22.Visible = False
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(245, 100)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(56, 20)
        Me.Button19.TabIndex = 130
        Me.Button19.Text = "貼付"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Enabled = False
        Me.Button20.Location = New System.Drawing.Point(245, 54)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(57, 22)
        Me.Button20.TabIndex = 127
        Me.Button20.Text = "Jump"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(7, 82)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(263, 12)
        Me.Label51.TabIndex = 124
        Me.Label51.Text = "PDFファイルの全エリアをコピーしてください。"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(58, 54)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(29, 12)
        Me.Label50.TabIndex = 123
        Me.Label50.Text = "左下"
        '
        'TextBox12
        '
        Me.TextBox12.AcceptsReturn = True
        Me.TextBox12.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox12.Location = New System.Drawing.Point(168, 52)
        Me.TextBox12.MaxLength = 0
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox12.Size = New System.Drawing.Size(69, 19)
        Me.TextBox12.TabIndex = 122
        Me.TextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox13
        '
        Me.TextBox13.AcceptsReturn = True
        Me.TextBox13.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox13.Location = New System.Drawing.Point(92, 52)
        Me.TextBox13.MaxLength = 0
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox13.Size = New System.Drawing.Size(69, 19)
        Me.TextBox13.TabIndex = 121
        Me.TextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(57, 29)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(29, 12)
        Me.Label49.TabIndex = 120
        Me.Label49.Text = "右上"
        '
        'TextBox9
        '
        Me.TextBox9.AcceptsReturn = True
        Me.TextBox9.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox9.Location = New System.Drawing.Point(167, 27)
        Me.TextBox9.MaxLength = 0
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox9.Size = New System.Drawing.Size(69, 19)
        Me.TextBox9.TabIndex = 119
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox10
        '
        Me.TextBox10.AcceptsReturn = True
        Me.TextBox10.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox10.Location = New System.Drawing.Point(91, 27)
        Me.TextBox10.MaxLength = 0
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox10.Size = New System.Drawing.Size(69, 19)
        Me.TextBox10.TabIndex = 118
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox11
        '
        Me.TextBox11.AcceptsReturn = True
        Me.TextBox11.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox11.Location = New System.Drawing.Point(9, 29)
        Me.TextBox11.MaxLength = 0
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox11.Size = New System.Drawing.Size(37, 19)
        Me.TextBox11.TabIndex = 117
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(165, 12)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(65, 12)
        Me.Label27.TabIndex = 116
        Me.Label27.Text = "Ｙ(横書き)"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.SystemColors.Control
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(95, 14)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(65, 12)
        Me.Label43.TabIndex = 115
        Me.Label43.Text = "Ｘ(縦書き)"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.SystemColors.Control
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(0, 15)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(65, 12)
        Me.Label48.TabIndex = 114
        Me.Label48.Text = "座標系番号"
        '
        'Button21
        '
        Me.Button21.Enabled = False
        Me.Button21.Location = New System.Drawing.Point(217, 147)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(41, 19)
        Me.Button21.TabIndex = 128
        Me.Button21.Text = "表示"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Picture4
        '
        Me.Picture4.BackColor = System.Drawing.Color.Transparent
        Me.Picture4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture4.Location = New System.Drawing.Point(796, 139)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture4.Size = New System.Drawing.Size(144, 256)
        Me.Picture4.TabIndex = 168
        Me.Picture4.TabStop = False
        Me.Picture4.Visible = False
        '
        'TextBox14
        '
        Me.TextBox14.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TextBox14.Location = New System.Drawing.Point(1264, 5)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(75, 19)
        Me.TextBox14.TabIndex = 348
        Me.TextBox14.Text = "任意文字表示"
        Me.TextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox14.Visible = False
        '
        'Frame17
        '
        Me.Frame17.BackColor = System.Drawing.SystemColors.Control
        Me.Frame17.Controls.Add(Me.Label57)
        Me.Frame17.Controls.Add(Me.TextBox16)
        Me.Frame17.Controls.Add(Me.Button25)
        Me.Frame17.Controls.Add(Me.TextBox15)
        Me.Frame17.Controls.Add(Me.Label55)
        Me.Frame17.Controls.Add(Me.Label56)
        Me.Frame17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame17.Location = New System.Drawing.Point(684, 695)
        Me.Frame17.Name = "Frame17"
        Me.Frame17.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame17.Size = New System.Drawing.Size(170, 62)
        Me.Frame17.TabIndex = 349
        Me.Frame17.TabStop = False
        Me.Frame17.Text = "送電線検索"
        Me.Frame17.Visible = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.SystemColors.Control
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(77, 15)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(19, 12)
        Me.Label57.TabIndex = 118
        Me.Label57.Text = "No"
        '
        'TextBox16
        '
        Me.TextBox16.AcceptsReturn = True
        Me.TextBox16.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox16.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox16.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextBox16.Location = New System.Drawing.Point(92, 32)
        Me.TextBox16.MaxLength = 0
        Me.TextBox16.Multiline = True
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox16.Size = New System.Drawing.Size(61, 27)
        Me.TextBox16.TabIndex = 116
        Me.TextBox16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button25
        '
        Me.Button25.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button25.Location = New System.Drawing.Point(104, 6)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(46, 25)
        Me.Button25.TabIndex = 117
        Me.Button25.Text = "検索"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'TextBox15
        '
        Me.TextBox15.AcceptsReturn = True
        Me.TextBox15.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox15.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextBox15.Location = New System.Drawing.Point(6, 32)
        Me.TextBox15.MaxLength = 0
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox15.Size = New System.Drawing.Size(80, 23)
        Me.TextBox15.TabIndex = 115
        Me.TextBox15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.SystemColors.Control
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(3, 17)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(41, 12)
        Me.Label55.TabIndex = 68
        Me.Label55.Text = "幹線名"
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.SystemColors.Control
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(5, 35)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(74, 15)
        Me.Label56.TabIndex = 80
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Controls.Add(Me.Button27)
        Me.GroupBox3.Controls.Add(Me.Button26)
        Me.GroupBox3.Controls.Add(Me.TextBox18)
        Me.GroupBox3.Controls.Add(Me.Label59)
        Me.GroupBox3.Controls.Add(Me.TextBox17)
        Me.GroupBox3.Controls.Add(Me.Label58)
        Me.GroupBox3.Location = New System.Drawing.Point(889, 489)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(295, 75)
        Me.GroupBox3.TabIndex = 350
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "低圧線経路検索"
        Me.GroupBox3.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(11, 57)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(108, 16)
        Me.CheckBox2.TabIndex = 122
        Me.CheckBox2.Text = "見出し行を省略"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Enabled = False
        Me.Button27.Location = New System.Drawing.Point(202, 41)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(88, 26)
        Me.Button27.TabIndex = 121
        Me.Button27.Text = "詳細Copy"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.BackColor = System.Drawing.SystemColors.Control
        Me.Button26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button26.Enabled = False
        Me.Button26.ForeColor = System.Drawing.Color.Black
        Me.Button26.Location = New System.Drawing.Point(201, 13)
        Me.Button26.Name = "Button26"
        Me.Button26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button26.Size = New System.Drawing.Size(89, 25)
        Me.Button26.TabIndex = 116
        Me.Button26.Text = "経路検索"
        Me.Button26.UseVisualStyleBackColor = False
        '
        'TextBox18
        '
        Me.TextBox18.AcceptsReturn = True
        Me.TextBox18.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox18.Location = New System.Drawing.Point(103, 30)
        Me.TextBox18.MaxLength = 0
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox18.Size = New System.Drawing.Size(93, 19)
        Me.TextBox18.TabIndex = 115
        Me.TextBox18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.SystemColors.Control
        Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(106, 15)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(53, 12)
        Me.Label59.TabIndex = 114
        Me.Label59.Text = "終了柱No"
        '
        'TextBox17
        '
        Me.TextBox17.AcceptsReturn = True
        Me.TextBox17.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox17.Location = New System.Drawing.Point(4, 30)
        Me.TextBox17.MaxLength = 0
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox17.Size = New System.Drawing.Size(93, 19)
        Me.TextBox17.TabIndex = 113
        Me.TextBox17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.SystemColors.Control
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(4, 15)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(53, 12)
        Me.Label58.TabIndex = 112
        Me.Label58.Text = "開始柱No"
        '
        'PictureBox9
        '
        Me.PictureBox9.ErrorImage = Nothing
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.InitialImage = Nothing
        Me.PictureBox9.Location = New System.Drawing.Point(536, 647)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox9.TabIndex = 351
        Me.PictureBox9.TabStop = False
        Me.PictureBox9.Visible = False
        '
        'PictureBox10
        '
        Me.PictureBox10.ErrorImage = Nothing
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.InitialImage = Nothing
        Me.PictureBox10.Location = New System.Drawing.Point(571, 608)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox10.TabIndex = 352
        Me.PictureBox10.TabStop = False
        Me.PictureBox10.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開くToolStripMenuItem, Me.IEで開くToolStripMenuItem, Me.プレビュー表示ToolStripMenuItem, Me.ダウンロードToolStripMenuItem, Me.削除ToolStripMenuItem, Me.画像GPS変更ToolStripMenuItem, Me.座標変更ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(177, 158)
        '
        '開くToolStripMenuItem
        '
        Me.開くToolStripMenuItem.Name = "開くToolStripMenuItem"
        Me.開くToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.開くToolStripMenuItem.Text = "開く"
        '
        'IEで開くToolStripMenuItem
        '
        Me.IEで開くToolStripMenuItem.Name = "IEで開くToolStripMenuItem"
        Me.IEで開くToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.IEで開くToolStripMenuItem.Text = "ブラウザで開く"
        '
        'プレビュー表示ToolStripMenuItem
        '
        Me.プレビュー表示ToolStripMenuItem.Name = "プレビュー表示ToolStripMenuItem"
        Me.プレビュー表示ToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.プレビュー表示ToolStripMenuItem.Text = "プレビュー表示"
        '
        'ダウンロードToolStripMenuItem
        '
        Me.ダウンロードToolStripMenuItem.Name = "ダウンロードToolStripMenuItem"
        Me.ダウンロードToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ダウンロードToolStripMenuItem.Text = "ダウンロード"
        '
        '削除ToolStripMenuItem
        '
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        Me.削除ToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.削除ToolStripMenuItem.Text = "削除"
        '
        '画像GPS変更ToolStripMenuItem
        '
        Me.画像GPS変更ToolStripMenuItem.Name = "画像GPS変更ToolStripMenuItem"
        Me.画像GPS変更ToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.画像GPS変更ToolStripMenuItem.Text = "360画像⇔GPS 変更"
        '
        '座標変更ToolStripMenuItem
        '
        Me.座標変更ToolStripMenuItem.Name = "座標変更ToolStripMenuItem"
        Me.座標変更ToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.座標変更ToolStripMenuItem.Text = "座標変更"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ストリートビュー表示ToolStripMenuItem, Me.GoogleMap表示ToolStripMenuItem, Me.GMapURL貼り付けToolStripMenuItem, Me.座標貼り付けToolStripMenuItem, Me.住所取得ToolStripMenuItem, Me.標高取得ToolStripMenuItem, Me.座標コピーToolStripMenuItem, Me.地図中心移動ToolStripMenuItem, Me.電柱NoコピーToolStripMenuItem, Me.P管理NoコピーToolStripMenuItem, Me.地番図読み込みToolStripMenuItem, Me.地番図削除ToolStripMenuItem, Me.XY座標コピーToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(163, 290)
        '
        'ストリートビュー表示ToolStripMenuItem
        '
        Me.ストリートビュー表示ToolStripMenuItem.Name = "ストリートビュー表示ToolStripMenuItem"
        Me.ストリートビュー表示ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ストリートビュー表示ToolStripMenuItem.Text = "ストリートビュー表示"
        '
        'GoogleMap表示ToolStripMenuItem
        '
        Me.GoogleMap表示ToolStripMenuItem.Name = "GoogleMap表示ToolStripMenuItem"
        Me.GoogleMap表示ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.GoogleMap表示ToolStripMenuItem.Text = "GoogleMap表示"
        '
        'GMapURL貼り付けToolStripMenuItem
        '
        Me.GMapURL貼り付けToolStripMenuItem.Name = "GMapURL貼り付けToolStripMenuItem"
        Me.GMapURL貼り付けToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.GMapURL貼り付けToolStripMenuItem.Text = "GMapURLコピー"
        '
        '座標貼り付けToolStripMenuItem
        '
        Me.座標貼り付けToolStripMenuItem.Name = "座標貼り付けToolStripMenuItem"
        Me.座標貼り付けToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.座標貼り付けToolStripMenuItem.Text = "座標貼り付け"
        Me.座標貼り付けToolStripMenuItem.Visible = False
        '
        '住所取得ToolStripMenuItem
        '
        Me.住所取得ToolStripMenuItem.Name = "住所取得ToolStripMenuItem"
        Me.住所取得ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.住所取得ToolStripMenuItem.Text = "住所取得"
        '
        '標高取得ToolStripMenuItem
        '
        Me.標高取得ToolStripMenuItem.Name = "標高取得ToolStripMenuItem"
        Me.標高取得ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.標高取得ToolStripMenuItem.Text = "標高取得"
        '
        '座標コピーToolStripMenuItem
        '
        Me.座標コピーToolStripMenuItem.Name = "座標コピーToolStripMenuItem"
        Me.座標コピーToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.座標コピーToolStripMenuItem.Text = "座標コピー"
        '
        '地図中心移動ToolStripMenuItem
        '
        Me.地図中心移動ToolStripMenuItem.Name = "地図中心移動ToolStripMenuItem"
        Me.地図中心移動ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.地図中心移動ToolStripMenuItem.Text = "地図中心移動"
        '
        '電柱NoコピーToolStripMenuItem
        '
        Me.電柱NoコピーToolStripMenuItem.Name = "電柱NoコピーToolStripMenuItem"
        Me.電柱NoコピーToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.電柱NoコピーToolStripMenuItem.Text = "電柱Noコピー"
        '
        'P管理NoコピーToolStripMenuItem
        '
        Me.P管理NoコピーToolStripMenuItem.Name = "P管理NoコピーToolStripMenuItem"
        Me.P管理NoコピーToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.P管理NoコピーToolStripMenuItem.Text = "P管理Noコピー"
        Me.P管理NoコピーToolStripMenuItem.Visible = False
        '
        '地番図読み込みToolStripMenuItem
        '
        Me.地番図読み込みToolStripMenuItem.Name = "地番図読み込みToolStripMenuItem"
        Me.地番図読み込みToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.地番図読み込みToolStripMenuItem.Text = "地番図読み込み"
        Me.地番図読み込みToolStripMenuItem.Visible = False
        '
        '地番図削除ToolStripMenuItem
        '
        Me.地番図削除ToolStripMenuItem.Name = "地番図削除ToolStripMenuItem"
        Me.地番図削除ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.地番図削除ToolStripMenuItem.Text = "地番図削除"
        Me.地番図削除ToolStripMenuItem.Visible = False
        '
        'XY座標コピーToolStripMenuItem
        '
        Me.XY座標コピーToolStripMenuItem.Name = "XY座標コピーToolStripMenuItem"
        Me.XY座標コピーToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.XY座標コピーToolStripMenuItem.Text = "XY座標コピー"
        '
        'PictureBox12
        '
        Me.PictureBox12.Location = New System.Drawing.Point(1253, 453)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(300, 400)
        Me.PictureBox12.TabIndex = 353
        Me.PictureBox12.TabStop = False
        Me.PictureBox12.Visible = False
        '
        'Frame18
        '
        Me.Frame18.BackColor = System.Drawing.SystemColors.Control
        Me.Frame18.Controls.Add(Me.Button31)
        Me.Frame18.Controls.Add(Me.Label33)
        Me.Frame18.Controls.Add(Me.Label30)
        Me.Frame18.Controls.Add(Me.DxIn)
        Me.Frame18.Controls.Add(Me.Button30)
        Me.Frame18.Controls.Add(Me.DyIn)
        Me.Frame18.Controls.Add(Me.Label31)
        Me.Frame18.Controls.Add(Me.Label32)
        Me.Frame18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame18.Location = New System.Drawing.Point(612, 763)
        Me.Frame18.Name = "Frame18"
        Me.Frame18.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame18.Size = New System.Drawing.Size(170, 62)
        Me.Frame18.TabIndex = 354
        Me.Frame18.TabStop = False
        Me.Frame18.Text = "マップ表示位置微調整"
        Me.Frame18.Visible = False
        '
        'Button31
        '
        Me.Button31.AutoSize = True
        Me.Button31.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button31.Location = New System.Drawing.Point(138, 34)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(26, 21)
        Me.Button31.TabIndex = 120
        Me.Button31.Text = "戻"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.SystemColors.Control
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(119, 41)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(14, 12)
        Me.Label33.TabIndex = 119
        Me.Label33.Text = "m"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.SystemColors.Control
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(61, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(29, 12)
        Me.Label30.TabIndex = 118
        Me.Label30.Text = "西へ"
        '
        'DxIn
        '
        Me.DxIn.AcceptsReturn = True
        Me.DxIn.BackColor = System.Drawing.SystemColors.Window
        Me.DxIn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DxIn.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DxIn.ForeColor = System.Drawing.SystemColors.WindowText
    End Sub
End Class
