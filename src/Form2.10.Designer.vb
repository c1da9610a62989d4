Partial Friend Class Form2
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.G3D.SetIndex(Me._G3D_7, CType(7, Short))
        Me._G3D_7.Name = "_G3D_7"
        Me._G3D_7.Size = New System.Drawing.Size(242, 22)
        Me._G3D_7.Text = "Google地形"
        Me.G3D.SetIndex(Me._G3D_29, CType(29, Short))
        Me._G3D_29.Name = "_G3D_29"
        Me._G3D_29.Size = New System.Drawing.Size(242, 22)
        Me._G3D_29.Text = "Google写真2019以前"
        Me._G3D_29.Visible = False
        Me.G3D.SetIndex(Me._G3D_30, CType(30, Short))
        Me._G3D_30.Name = "_G3D_30"
        Me._G3D_30.Size = New System.Drawing.Size(242, 22)
        Me._G3D_30.Text = "Google写真2020"
        Me._G3D_30.Visible = False
        Me.G3D.SetIndex(Me._G3D_8, CType(8, Short))
        Me._G3D_8.Name = "_G3D_8"
        Me._G3D_8.Size = New System.Drawing.Size(242, 22)
        Me._G3D_8.Text = "国土地理院(標準)"
        Me.G3D.SetIndex(Me._G3D_9, CType(9, Short))
        Me._G3D_9.Name = "_G3D_9"
        Me._G3D_9.Size = New System.Drawing.Size(242, 22)
        Me._G3D_9.Text = "国土地理院(淡色)"
        Me.G3D.SetIndex(Me._G3D_10, CType(10, Short))
        Me._G3D_10.Name = "_G3D_10"
        Me._G3D_10.Size = New System.Drawing.Size(242, 22)
        Me._G3D_10.Text = "国土地理院(標高)"
        Me.G3D.SetIndex(Me._G3D_11, CType(11, Short))
        Me._G3D_11.Name = "_G3D_11"
        Me._G3D_11.Size = New System.Drawing.Size(242, 22)
        Me._G3D_11.Text = "国土地理院(写真)"
        Me.G3D.SetIndex(Me._G3D_12, CType(12, Short))
        Me._G3D_12.Name = "_G3D_12"
        Me._G3D_12.Size = New System.Drawing.Size(242, 22)
        Me._G3D_12.Text = "〃(1975年頃の写真)"
        Me.G3D.SetIndex(Me._G3D_20, CType(20, Short))
        Me._G3D_20.Name = "_G3D_20"
        Me._G3D_20.Size = New System.Drawing.Size(242, 22)
        Me._G3D_20.Text = "〃(胆振東部地震写真2018/9/6)"
        Me.G3D.SetIndex(Me._G3D_21, CType(21, Short))
        Me._G3D_21.Name = "_G3D_21"
        Me._G3D_21.Size = New System.Drawing.Size(242, 22)
        Me._G3D_21.Text = "〃(胆振東部地震写真2018/9/11)"
        Me.G3D.SetIndex(Me._G3D_14, CType(14, Short))
        Me._G3D_14.Name = "_G3D_14"
        Me._G3D_14.Size = New System.Drawing.Size(242, 22)
        Me._G3D_14.Text = "BingMaps"
        Me.G3D.SetIndex(Me._G3D_15, CType(15, Short))
        Me._G3D_15.Name = "_G3D_15"
        Me._G3D_15.Size = New System.Drawing.Size(242, 22)
        Me._G3D_15.Text = "BingMaps(写真)"
        Me.G3D.SetIndex(Me._G3D_16, CType(16, Short))
        Me._G3D_16.Name = "_G3D_16"
        Me._G3D_16.Size = New System.Drawing.Size(242, 22)
        Me._G3D_16.Text = "OpenStreetMap(標準)"
        Me.G3D.SetIndex(Me._G3D_17, CType(17, Short))
        Me._G3D_17.Name = "_G3D_17"
        Me._G3D_17.Size = New System.Drawing.Size(242, 22)
        Me._G3D_17.Text = "OpenStreetMap(a)"
        Me.G3D.SetIndex(Me._G3D_18, CType(18, Short))
        Me._G3D_18.Name = "_G3D_18"
        Me._G3D_18.Size = New System.Drawing.Size(242, 22)
        Me._G3D_18.Text = "OpenStreetMap(b)"
        Me._G3D_19.Checked = True
        Me._G3D_19.CheckState = System.Windows.Forms.CheckState.Checked
        Me.G3D.SetIndex(Me._G3D_19, CType(19, Short))
        Me._G3D_19.Name = "_G3D_19"
        Me._G3D_19.Size = New System.Drawing.Size(242, 22)
        Me._G3D_19.Text = "MapFan"
        Me.G3D.SetIndex(Me._G3D_22, CType(22, Short))
        Me._G3D_22.Name = "_G3D_22"
        Me._G3D_22.Size = New System.Drawing.Size(242, 22)
        Me._G3D_22.Text = " 　 〃　グレー"
        Me.G3D.SetIndex(Me._G3D_23, CType(23, Short))
        Me._G3D_23.Name = "_G3D_23"
        Me._G3D_23.Size = New System.Drawing.Size(242, 22)
        Me._G3D_23.Text = "  〃　文字なし"
        Me.G3D.SetIndex(Me._G3D_24, CType(24, Short))
        Me._G3D_24.Name = "_G3D_24"
        Me._G3D_24.Size = New System.Drawing.Size(242, 22)
        Me._G3D_24.Text = "ONE COMPATH"
        Me.G3D.SetIndex(Me._G3D_25, CType(25, Short))
        Me._G3D_25.Name = "_G3D_25"
        Me._G3D_25.Size = New System.Drawing.Size(242, 22)
        Me._G3D_25.Text = "Yahoo地図"
        Me.G3D.SetIndex(Me._G3D_26, CType(26, Short))
        Me._G3D_26.Name = "_G3D_26"
        Me._G3D_26.Size = New System.Drawing.Size(242, 22)
        Me._G3D_26.Text = "Yahoo写真"
        Me.G3D.SetIndex(Me._G3D_27, CType(27, Short))
        Me._G3D_27.Name = "_G3D_27"
        Me._G3D_27.Size = New System.Drawing.Size(242, 22)
        Me._G3D_27.Text = "Yahoo地形"
        Me.G3D.SetIndex(Me._G3D_28, CType(28, Short))
        Me._G3D_28.Name = "_G3D_28"
        Me._G3D_28.Size = New System.Drawing.Size(242, 22)
        Me._G3D_28.Text = "Yahooモノトーン"
        Me.G3D.SetIndex(Me._G3D_13, CType(13, Short))
        Me._G3D_13.Name = "_G3D_13"
        Me._G3D_13.Size = New System.Drawing.Size(242, 22)
        Me._G3D_13.Text = "国土地理院URL指定地図"
        '
        '重ね合わせ
        '
        Me.重ね合わせ.Name = "重ね合わせ"
        Me.重ね合わせ.Size = New System.Drawing.Size(242, 22)
        Me.重ね合わせ.Text = "地理院地図重ね合わせ"
        Me.重ね合わせ.Visible = False
        '
        '地番図
        '
        Me.地番図.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_32, Me.MenuItem_26, Me.MenuItem_17, Me.MenuItem_35, Me.MenuItem_33, Me.MenuItem_16, Me.MenuItem_15, Me.MenuItem_13, Me.MenuItem_37, Me.MenuItem_1, Me.MenuItem_36, Me.MenuItem_38, Me.MenuItem_2, Me.MenuItem_3, Me.MenuItem_39, Me.MenuItem_31, Me.MenuItem_30, Me.MenuItem_4, Me.MenuItem_19, Me.MenuItem_5, Me.MenuItem_27, Me.MenuItem_29, Me.MenuItem_28, Me.MenuItem_7, Me.MenuItem_6, Me.MenuItem_21, Me.MenuItem_14, Me.MenuItem_18, Me.MenuItem_20, Me.MenuItem_40, Me.MenuItem_22, Me.MenuItem_23, Me.MenuItem_34, Me.MenuItem_8, Me.MenuItem_12, Me.MenuItem_9, Me.MenuItem_10, Me.MenuItem_11, Me.MenuItem_24, Me.MenuItem_25})
        Me.地番図.Name = "地番図"
        Me.地番図.Size = New System.Drawing.Size(242, 22)
        Me.地番図.Text = "地番図(Z17～Z21)"
        '
        'MenuItem_32
        '
        Me.TMap.SetIndex(Me.MenuItem_32, CType(32, Short))
        Me.MenuItem_32.Name = "MenuItem_32"
        Me.MenuItem_32.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_32.Text = "旭川"
        '
        'MenuItem_26
        '
        Me.TMap.SetIndex(Me.MenuItem_26, CType(26, Short))
        Me.MenuItem_26.Name = "MenuItem_26"
        Me.MenuItem_26.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_26.Text = "富良野"
        '
        'MenuItem_17
        '
        Me.TMap.SetIndex(Me.MenuItem_17, CType(17, Short))
        Me.MenuItem_17.Name = "MenuItem_17"
        Me.MenuItem_17.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_17.Text = "士別"
        '
        'MenuItem_35
        '
        Me.TMap.SetIndex(Me.MenuItem_35, CType(35, Short))
        Me.MenuItem_35.Name = "MenuItem_35"
        Me.MenuItem_35.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_35.Text = "稚内"
        '
        'MenuItem_33
        '
        Me.TMap.SetIndex(Me.MenuItem_33, CType(33, Short))
        Me.MenuItem_33.Name = "MenuItem_33"
        Me.MenuItem_33.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_33.Text = "北見"
        '
        'MenuItem_16
        '
        Me.TMap.SetIndex(Me.MenuItem_16, CType(16, Short))
        Me.MenuItem_16.Name = "MenuItem_16"
        Me.MenuItem_16.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_16.Text = "遠軽"
        '
        'MenuItem_15
        '
        Me.TMap.SetIndex(Me.MenuItem_15, CType(15, Short))
        Me.MenuItem_15.Name = "MenuItem_15"
        Me.MenuItem_15.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_15.Text = "美幌"
        '
        'MenuItem_13
        '
        Me.TMap.SetIndex(Me.MenuItem_13, CType(13, Short))
        Me.MenuItem_13.Name = "MenuItem_13"
        Me.MenuItem_13.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_13.Text = "網走"
        '
        'MenuItem_37
        '
        Me.TMap.SetIndex(Me.MenuItem_37, CType(37, Short))
        Me.MenuItem_37.Name = "MenuItem_37"
        Me.MenuItem_37.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_37.Text = "紋別"
        '
        'MenuItem_1
        '
        Me.TMap.SetIndex(Me.MenuItem_1, CType(1, Short))
        Me.MenuItem_1.Name = "MenuItem_1"
        Me.MenuItem_1.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_1.Text = "札幌"
        '
        'MenuItem_36
        '
        Me.TMap.SetIndex(Me.MenuItem_36, CType(36, Short))
        Me.MenuItem_36.Name = "MenuItem_36"
        Me.MenuItem_36.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_36.Text = "江別"
        '
        'MenuItem_38
        '
        Me.TMap.SetIndex(Me.MenuItem_38, CType(38, Short))
        Me.MenuItem_38.Name = "MenuItem_38"
        Me.MenuItem_38.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_38.Text = "恵庭"
        '
        'MenuItem_2
        '
        Me.TMap.SetIndex(Me.MenuItem_2, CType(2, Short))
        Me.MenuItem_2.Name = "MenuItem_2"
        Me.MenuItem_2.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_2.Text = "北広島"
        '
        'MenuItem_3
        '
        Me.TMap.SetIndex(Me.MenuItem_3, CType(3, Short))
        Me.MenuItem_3.Name = "MenuItem_3"
        Me.MenuItem_3.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_3.Text = "千歳"
        '
        'MenuItem_39
        '
        Me.TMap.SetIndex(Me.MenuItem_39, CType(39, Short))
        Me.MenuItem_39.Name = "MenuItem_39"
        Me.MenuItem_39.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_39.Text = "石狩"
        '
        'MenuItem_31
        '
        Me.TMap.SetIndex(Me.MenuItem_31, CType(31, Short))
        Me.MenuItem_31.Name = "MenuItem_31"
        Me.MenuItem_31.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_31.Text = "岩見沢"
        '
        'MenuItem_30
        '
        Me.TMap.SetIndex(Me.MenuItem_30, CType(30, Short))
        Me.MenuItem_30.Name = "MenuItem_30"
        Me.MenuItem_30.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_30.Text = "小樽"
        '
        'MenuItem_4
        '
        Me.TMap.SetIndex(Me.MenuItem_4, CType(4, Short))
        Me.MenuItem_4.Name = "MenuItem_4"
        Me.MenuItem_4.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_4.Text = "倶知安"
        '
        'MenuItem_19
        '
        Me.TMap.SetIndex(Me.MenuItem_19, CType(19, Short))
        Me.MenuItem_19.Name = "MenuItem_19"
        Me.MenuItem_19.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_19.Text = "蘭越"
        '
        'MenuItem_5
        '
        Me.TMap.SetIndex(Me.MenuItem_5, CType(5, Short))
        Me.MenuItem_5.Name = "MenuItem_5"
        Me.MenuItem_5.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_5.Text = "ニセコ"
        '
        'MenuItem_27
        '
        Me.TMap.SetIndex(Me.MenuItem_27, CType(27, Short))
        Me.MenuItem_27.Name = "MenuItem_27"
        Me.MenuItem_27.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_27.Text = "岩内"
        '
        'MenuItem_29
        '
        Me.TMap.SetIndex(Me.MenuItem_29, CType(29, Short))
        Me.MenuItem_29.Name = "MenuItem_29"
        Me.MenuItem_29.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_29.Text = "共和"
        '
        'MenuItem_28
        '
        Me.TMap.SetIndex(Me.MenuItem_28, CType(28, Short))
        Me.MenuItem_28.Name = "MenuItem_28"
        Me.MenuItem_28.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_28.Text = "真狩"
        '
        'MenuItem_7
        '
        Me.TMap.SetIndex(Me.MenuItem_7, CType(7, Short))
        Me.MenuItem_7.Name = "MenuItem_7"
        Me.MenuItem_7.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_7.Text = "帯広"
        '
        'MenuItem_6
        '
        Me.TMap.SetIndex(Me.MenuItem_6, CType(6, Short))
        Me.MenuItem_6.Name = "MenuItem_6"
        Me.MenuItem_6.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_6.Text = "釧路市"
        '
        'MenuItem_21
        '
        Me.TMap.SetIndex(Me.MenuItem_21, CType(21, Short))
        Me.MenuItem_21.Name = "MenuItem_21"
        Me.MenuItem_21.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_21.Text = "釧路町"
        '
        'MenuItem_14
        '
        Me.TMap.SetIndex(Me.MenuItem_14, CType(14, Short))
        Me.MenuItem_14.Name = "MenuItem_14"
        Me.MenuItem_14.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_14.Text = "中標津"
        '
        'MenuItem_18
        '
        Me.TMap.SetIndex(Me.MenuItem_18, CType(18, Short))
        Me.MenuItem_18.Name = "MenuItem_18"
        Me.MenuItem_18.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_18.Text = "厚岸"
        '
        'MenuItem_20
        '
        Me.TMap.SetIndex(Me.MenuItem_20, CType(20, Short))
        Me.MenuItem_20.Name = "MenuItem_20"
        Me.MenuItem_20.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_20.Text = "浜中"
        '
        'MenuItem_40
        '
        Me.TMap.SetIndex(Me.MenuItem_40, CType(40, Short))
        Me.MenuItem_40.Name = "MenuItem_40"
        Me.MenuItem_40.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_40.Text = "弟子屈"
        '
        'MenuItem_22
        '
        Me.TMap.SetIndex(Me.MenuItem_22, CType(22, Short))
        Me.MenuItem_22.Name = "MenuItem_22"
        Me.MenuItem_22.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_22.Text = "幕別"
        '
        'MenuItem_23
        '
        Me.TMap.SetIndex(Me.MenuItem_23, CType(23, Short))
        Me.MenuItem_23.Name = "MenuItem_23"
        Me.MenuItem_23.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_23.Text = "芽室"
        '
        'MenuItem_34
        '
        Me.TMap.SetIndex(Me.MenuItem_34, CType(34, Short))
        Me.MenuItem_34.Name = "MenuItem_34"
        Me.MenuItem_34.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_34.Text = "苫小牧"
        '
        'MenuItem_8
        '
        Me.TMap.SetIndex(Me.MenuItem_8, CType(8, Short))
        Me.MenuItem_8.Name = "MenuItem_8"
        Me.MenuItem_8.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_8.Text = "室蘭"
        '
        'MenuItem_12
        '
        Me.TMap.SetIndex(Me.MenuItem_12, CType(12, Short))
        Me.MenuItem_12.Name = "MenuItem_12"
        Me.MenuItem_12.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_12.Text = "伊達"
        '
        'MenuItem_9
        '
        Me.TMap.SetIndex(Me.MenuItem_9, CType(9, Short))
        Me.MenuItem_9.Name = "MenuItem_9"
        Me.MenuItem_9.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_9.Text = "登別"
        '
        'MenuItem_10
        '
        Me.TMap.SetIndex(Me.MenuItem_10, CType(10, Short))
        Me.MenuItem_10.Name = "MenuItem_10"
        Me.MenuItem_10.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_10.Text = "白老"
        '
        'MenuItem_11
        '
        Me.TMap.SetIndex(Me.MenuItem_11, CType(11, Short))
        Me.MenuItem_11.Name = "MenuItem_11"
        Me.MenuItem_11.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_11.Text = "函館"
        '
        'MenuItem_24
        '
        Me.TMap.SetIndex(Me.MenuItem_24, CType(24, Short))
        Me.MenuItem_24.Name = "MenuItem_24"
        Me.MenuItem_24.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_24.Text = "北斗"
        '
        'MenuItem_25
        '
        Me.TMap.SetIndex(Me.MenuItem_25, CType(25, Short))
        Me.MenuItem_25.Name = "MenuItem_25"
        Me.MenuItem_25.Size = New System.Drawing.Size(110, 22)
        Me.MenuItem_25.Text = "七飯"
        '
        'DroMap
        '
        Me.DroMap.Enabled = False
        Me.DroMap.Name = "DroMap"
        Me.DroMap.Size = New System.Drawing.Size(242, 22)
        Me.DroMap.Text = "ドローン飛行規制図"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Haza_1, Me.Haza_2, Me.Haza_3, Me.Haza_4, Me.Haza_5, Me.Haza_6, Me.Haza_7, Me.Haza_8})
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(242, 22)
        Me.ToolStripMenuItem4.Text = "ハザードマップ(Z10～Z17)"
        '
        'Haza_1
        '
        Me.Haza.SetIndex(Me.Haza_1, CType(1, Short))
        Me.Haza_1.Name = "Haza_1"
        Me.Haza_1.Size = New System.Drawing.Size(214, 22)
        Me.Haza_1.Text = "洪水(最大想定)"
        '
        'Haza_2
        '
        Me.Haza.SetIndex(Me.Haza_2, CType(2, Short))
        Me.Haza_2.Name = "Haza_2"
        Me.Haza_2.Size = New System.Drawing.Size(214, 22)
        Me.Haza_2.Text = "洪水(計画規模)"
        '
        'Haza_3
        '
        Me.Haza.SetIndex(Me.Haza_3, CType(3, Short))
        Me.Haza_3.Name = "Haza_3"
        Me.Haza_3.Size = New System.Drawing.Size(214, 22)
        Me.Haza_3.Text = "津波浸水"
        '
        'Haza_4
        '
        Me.Haza.SetIndex(Me.Haza_4, CType(4, Short))
        Me.Haza_4.Name = "Haza_4"
        Me.Haza_4.Size = New System.Drawing.Size(214, 22)
        Me.Haza_4.Text = "土砂災害(傾斜地崩壊)"
        '
        'Haza_5
        '
        Me.Haza.SetIndex(Me.Haza_5, CType(5, Short))
        Me.Haza_5.Name = "Haza_5"
        Me.Haza_5.Size = New System.Drawing.Size(214, 22)
        Me.Haza_5.Text = "土砂災害(土石流)"
        '
        'Haza_6
        '
        Me.Haza.SetIndex(Me.Haza_6, CType(6, Short))
        Me.Haza_6.Name = "Haza_6"
        Me.Haza_6.Size = New System.Drawing.Size(214, 22)
        Me.Haza_6.Text = "土砂災害(地すべり)"
        '
        'Haza_7
        '
        Me.Haza.SetIndex(Me.Haza_7, CType(7, Short))
        Me.Haza_7.Name = "Haza_7"
        Me.Haza_7.Size = New System.Drawing.Size(214, 22)
        Me.Haza_7.Text = "土砂災害(土石流危険渓流)"
        '
        'Haza_8
        '
        Me.Haza.SetIndex(Me.Haza_8, CType(8, Short))
        Me.Haza_8.Name = "Haza_8"
        Me.Haza_8.Size = New System.Drawing.Size(214, 22)
        Me.Haza_8.Text = "緊急輸送道路"
        '
        '太平洋沿岸の津波浸水想定ToolStripMenuItem
        '
        Me.太平洋沿岸の津波浸水想定ToolStripMenuItem.Name = "太平洋沿岸の津波浸水想定ToolStripMenuItem"
        Me.太平洋沿岸の津波浸水想定ToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.太平洋沿岸の津波浸水想定ToolStripMenuItem.Text = "太平洋沿岸の津波浸水想定"
        '
        'D_Spot
        '
        Me.D_Spot.Name = "D_Spot"
        Me.D_Spot.Size = New System.Drawing.Size(242, 22)
        Me.D_Spot.Text = "電子基準点受信範囲"
        '
        '_G3D_99
        '
        Me._G3D_99.Name = "_G3D_99"
        Me._G3D_99.Size = New System.Drawing.Size(242, 22)
        Me._G3D_99.Text = "雨雲レーダー（Yahoo!）"
        Me._G3D_99.Visible = False
        '
        '地番図ダウンロードToolStripMenuItem
        '
        Me.地番図ダウンロードToolStripMenuItem.Name = "地番図ダウンロードToolStripMenuItem"
        Me.地番図ダウンロードToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.地番図ダウンロードToolStripMenuItem.Text = "地番図ダウンロード"
        Me.地番図ダウンロードToolStripMenuItem.Visible = False
        '
        'Haza_10
        '
        Me.Haza.SetIndex(Me.Haza_10, CType(10, Short))
        Me.Haza_10.Name = "Haza_10"
        Me.Haza_10.Size = New System.Drawing.Size(242, 22)
        Me.Haza_10.Text = "地質マップ(Z10-Z13)"
        '
        'MapB
        '
        Me.MapB.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MapBic_0, Me._MapBic_1, Me._MapBic_2, Me._MapBic_3})
        Me.MapB.Name = "MapB"
        Me.MapB.Size = New System.Drawing.Size(208, 22)
        Me.MapB.Text = "地図の大きさ"
        '
        '_MapBic_0
        '
        Me._MapBic_0.Checked = True
        Me._MapBic_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MapBic.SetIndex(Me._MapBic_0, CType(0, Short))
        Me._MapBic_0.Name = "_MapBic_0"
        Me._MapBic_0.Size = New System.Drawing.Size(154, 22)
        Me._MapBic_0.Text = "1100×800"
        '
        '_MapBic_1
        '
        Me.MapBic.SetIndex(Me._MapBic_1, CType(1, Short))
        Me._MapBic_1.Name = "_MapBic_1"
        Me._MapBic_1.Size = New System.Drawing.Size(154, 22)
        Me._MapBic_1.Text = "1600×1200"
        '
        '_MapBic_2
        '
        Me.MapBic.SetIndex(Me._MapBic_2, CType(2, Short))
        Me._MapBic_2.Name = "_MapBic_2"
        Me._MapBic_2.Size = New System.Drawing.Size(154, 22)
        Me._MapBic_2.Text = "2400×1800"
        '
        '_MapBic_3
        '
        Me.MapBic.SetIndex(Me._MapBic_3, CType(3, Short))
        Me._MapBic_3.Name = "_MapBic_3"
        Me._MapBic_3.Size = New System.Drawing.Size(154, 22)
        Me._MapBic_3.Text = "40000x2400(4k)"
        '
        'MeLin
        '
        Me.MeLin.Name = "MeLin"
        Me.MeLin.Size = New System.Drawing.Size(208, 22)
        Me.MeLin.Text = "メッシュ線表示"
        '
        'TMeshi
        '
        Me.TMeshi.Enabled = False
        Me.TMeshi.Name = "TMeshi"
        Me.TMeshi.Size = New System.Drawing.Size(208, 22)
        Me.TMeshi.Text = "タイル輪郭線"
        '
        '共同接地管理円
        '
        Me.共同接地管理円.Name = "共同接地管理円"
        Me.共同接地管理円.Size = New System.Drawing.Size(208, 22)
        Me.共同接地管理円.Text = "共同接地管理円"
        '
        'UALF_Men
        '
        Me.UALF_Men.Checked = True
        Me.UALF_Men.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UALF_Men.Enabled = False
        Me.UALF_Men.Name = "UALF_Men"
        Me.UALF_Men.Size = New System.Drawing.Size(208, 22)
        Me.UALF_Men.Text = "UALF雷データ使用"
        '
        'NGR
        '
        Me.NGR.Name = "NGR"
        Me.NGR.Size = New System.Drawing.Size(208, 22)
        Me.NGR.Text = "雷データ更新"
        '
        'AutG
        '
        Me.AutG.Name = "AutG"
        Me.AutG.Size = New System.Drawing.Size(208, 22)
        Me.AutG.Text = "雷データ自動更新"
        '
        'NHg
        '
        Me.NHg.Name = "NHg"
        Me.NHg.Size = New System.Drawing.Size(208, 22)
        Me.NHg.Text = "雷データ数値表示"
        '
        'C_Rai
        '
        Me.C_Rai.Name = "C_Rai"
        Me.C_Rai.Size = New System.Drawing.Size(208, 22)
        Me.C_Rai.Text = "雲間雷も表示"
        '
        'NoRai
        '
        Me.NoRai.Name = "NoRai"
        Me.NoRai.Size = New System.Drawing.Size(208, 22)
        Me.NoRai.Text = "雷情報を表示しない"
        '
        'RaiM
        '
        Me.RaiM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._RaiMs_0, Me._RaiMs_1, Me._RaiMs_2, Me._RaiMs_3, Me._RaiMs_4, Me._RaiMs_5, Me._RaiMs_6, Me._RaiMs_7, Me.RaiMn})
        Me.RaiM.Name = "RaiM"
        Me.RaiM.Size = New System.Drawing.Size(208, 22)
        Me.RaiM.Text = "落雷数メッシュ表示"
        '
        '_RaiMs_0
        '
        Me.RaiMs.SetIndex(Me._RaiMs_0, CType(0, Short))
        Me._RaiMs_0.Name = "_RaiMs_0"
        Me._RaiMs_0.Size = New System.Drawing.Size(146, 22)
        Me._RaiMs_0.Text = "正極雷撃数"
        '
        '_RaiMs_1
        '
        Me.RaiMs.SetIndex(Me._RaiMs_1, CType(1, Short))
        Me._RaiMs_1.Name = "_RaiMs_1"
        Me._RaiMs_1.Size = New System.Drawing.Size(146, 22)
        Me._RaiMs_1.Text = "負極雷撃数"
        '
        '_RaiMs_2
        '
        Me.RaiMs.SetIndex(Me._RaiMs_2, CType(2, Short))
        Me._RaiMs_2.Name = "_RaiMs_2"
        Me._RaiMs_2.Size = New System.Drawing.Size(146, 22)
        Me._RaiMs_2.Text = "全雷撃数"
        '
        '_RaiMs_3
        '
        Me.RaiMs.SetIndex(Me._RaiMs_3, CType(3, Short))
        Me._RaiMs_3.Name = "_RaiMs_3"
        Me._RaiMs_3.Size = New System.Drawing.Size(146, 22)
        Me._RaiMs_3.Text = "正極電流累積"
        '
        '_RaiMs_4
        '
        Me.RaiMs.SetIndex(Me._RaiMs_4, CType(4, Short))
        Me._RaiMs_4.Name = "_RaiMs_4"
        Me._RaiMs_4.Size = New System.Drawing.Size(146, 22)
        Me._RaiMs_4.Text = "負極電流累積"
        '
        '_RaiMs_5
        '
        Me.RaiMs.SetIndex(Me._RaiMs_5, CType(5, Short))
        Me._RaiMs_5.Name = "_RaiMs_5"
        Me._RaiMs_5.Size = New System.Drawing.Size(146, 22)
        Me._RaiMs_5.Text = "全電流累積"
        '
        '_RaiMs_6
        '
        Me.RaiMs.SetIndex(Me._RaiMs_6, CType(6, Short))
        Me._RaiMs_6.Name = "_RaiMs_6"
        Me._RaiMs_6.Size = New System.Drawing.Size(146, 22)
        Me._RaiMs_6.Text = "正極発雷率"
        '
        '_RaiMs_7
        '
        Me.RaiMs.SetIndex(Me._RaiMs_7, CType(7, Short))
        Me._RaiMs_7.Name = "_RaiMs_7"
        Me._RaiMs_7.Size = New System.Drawing.Size(146, 22)
        Me._RaiMs_7.Text = "正極電流率"
        '
        'RaiMn
        '
        Me.RaiMn.Name = "RaiMn"
        Me.RaiMn.Size = New System.Drawing.Size(146, 22)
        Me.RaiMn.Text = "数値表示付加"
        '
        '座標変換ToolStripMenuItem
        '
        Me.座標変換ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.一次式ToolStripMenuItem, Me.Molodensky式ToolStripMenuItem, Me.TKY2JGDToolStripMenuItem})
        Me.座標変換ToolStripMenuItem.Name = "座標変換ToolStripMenuItem"
        Me.座標変換ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.座標変換ToolStripMenuItem.Text = "座標変換"
        '
        '一次式ToolStripMenuItem
        '
        Me.一次式ToolStripMenuItem.Name = "一次式ToolStripMenuItem"
        Me.一次式ToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.一次式ToolStripMenuItem.Text = "一次式"
        '
        'Molodensky式ToolStripMenuItem
        '
        Me.Molodensky式ToolStripMenuItem.Name = "Molodensky式ToolStripMenuItem"
        Me.Molodensky式ToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.Molodensky式ToolStripMenuItem.Text = "Molodensky式"
        '
        'TKY2JGDToolStripMenuItem
        '
        Me.TKY2JGDToolStripMenuItem.Checked = True
        Me.TKY2JGDToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TKY2JGDToolStripMenuItem.Name = "TKY2JGDToolStripMenuItem"
        Me.TKY2JGDToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.TKY2JGDToolStripMenuItem.Text = "TKY2JGD"
        '
        '地図マルチダウンロード
        '
        Me.地図マルチダウンロード.Checked = True
        Me.地図マルチダウンロード.CheckState = System.Windows.Forms.CheckState.Checked
        Me.地図マルチダウンロード.Enabled = False
        Me.地図マルチダウンロード.Name = "地図マルチダウンロード"
        Me.地図マルチダウンロード.Size = New System.Drawing.Size(208, 22)
        Me.地図マルチダウンロード.Text = "地図マルチダウンロード"
        '
        '地図更新ToolStripMenuItem
        '
        Me.地図更新ToolStripMenuItem.Name = "地図更新ToolStripMenuItem"
        Me.地図更新ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.地図更新ToolStripMenuItem.Text = "最新地図を取得"
        '
        '地番Shape読込ToolStripMenuItem
        '
        Me.地番Shape読込ToolStripMenuItem.Name = "地番Shape読込ToolStripMenuItem"
        Me.地番Shape読込ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.地番Shape読込ToolStripMenuItem.Text = "デジタル地番.Shdt.sim読込"
        '
        'デジタル地番図一覧ToolStripMenuItem
        '
        Me.デジタル地番図一覧ToolStripMenuItem.Name = "デジタル地番図一覧ToolStripMenuItem"
        Me.デジタル地番図一覧ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.デジタル地番図一覧ToolStripMenuItem.Text = "デジタル地番図一覧"
        '
        '国有林MAP一覧ToolStripMenuItem
        '
        Me.国有林MAP一覧ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.市町村別ToolStripMenuItem})
        Me.国有林MAP一覧ToolStripMenuItem.Name = "国有林MAP一覧ToolStripMenuItem"
        Me.国有林MAP一覧ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.国有林MAP一覧ToolStripMenuItem.Text = "国有林林班図一覧"
        '
        '市町村別ToolStripMenuItem
        '
        Me.市町村別ToolStripMenuItem.Name = "市町村別ToolStripMenuItem"
        Me.市町村別ToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.市町村別ToolStripMenuItem.Text = "市町村別"
        '
        '民有林林班図一覧ToolStripMenuItem
        '
        Me.民有林林班図一覧ToolStripMenuItem.Name = "民有林林班図一覧ToolStripMenuItem"
        Me.民有林林班図一覧ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.民有林林班図一覧ToolStripMenuItem.Text = "民有林林班図一覧"
        '
        '道有林林班図一覧ToolStripMenuItem
        '
        Me.道有林林班図一覧ToolStripMenuItem.Name = "道有林林班図一覧ToolStripMenuItem"
        Me.道有林林班図一覧ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.道有林林班図一覧ToolStripMenuItem.Text = "道有林林班図一覧"
        '
        'マップ表示位置微調整ToolStripMenuItem
        '
        Me.マップ表示位置微調整ToolStripMenuItem.Name = "マップ表示位置微調整ToolStripMenuItem"
        Me.マップ表示位置微調整ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.マップ表示位置微調整ToolStripMenuItem.Text = "マップ表示位置微調整"
        '
        'Col
        '
        Me.Col.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FCR, Me.Hic, Me.L_Color, Me.KaiC, Me.TrC, Me.Bcol, Me.Debu, Me.TrWid, Me.YouQ, Me.選択フィーダ以外非表示ToolStripMenuItem, Me.本柱鉄筋別ToolStripMenuItem})
        Me.Col.Name = "Col"
        Me.Col.Size = New System.Drawing.Size(55, 20)
        Me.Col.Text = "表示色"
        '
        'FCR
        '
        Me.FCR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._GColor_0, Me._GColor_1, Me._GColor_2, Me._GColor_3, Me._GColor_4, Me._GColor_5, Me._GColor_6})
        Me.FCR.Name = "FCR"
        Me.FCR.Size = New System.Drawing.Size(190, 22)
        Me.FCR.Text = "雷表示色"
        '
        '_GColor_0
        '
        Me.GColor.SetIndex(Me._GColor_0, CType(0, Short))
        Me._GColor_0.Name = "_GColor_0"
        Me._GColor_0.Size = New System.Drawing.Size(122, 22)
        Me._GColor_0.Text = "60分"
        '
        '_GColor_1
        '
        Me._GColor_1.Checked = True
        Me._GColor_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GColor.SetIndex(Me._GColor_1, CType(1, Short))
        Me._GColor_1.Name = "_GColor_1"
        Me._GColor_1.Size = New System.Drawing.Size(122, 22)
        Me._GColor_1.Text = "30分"
        '
        '_GColor_2
        '
        Me.GColor.SetIndex(Me._GColor_2, CType(2, Short))
        Me._GColor_2.Name = "_GColor_2"
        Me._GColor_2.Size = New System.Drawing.Size(122, 22)
        Me._GColor_2.Text = "極性"
        '
        '_GColor_3
        '
        Me.GColor.SetIndex(Me._GColor_3, CType(3, Short))
        Me._GColor_3.Name = "_GColor_3"
        Me._GColor_3.Size = New System.Drawing.Size(122, 22)
        Me._GColor_3.Text = "発生時刻"
        '
        '_GColor_4
        '
        Me.GColor.SetIndex(Me._GColor_4, CType(4, Short))
        Me._GColor_4.Name = "_GColor_4"
        Me._GColor_4.Size = New System.Drawing.Size(122, 22)
        Me._GColor_4.Text = "雷電流"
        '
        '_GColor_5
        '
        Me.GColor.SetIndex(Me._GColor_5, CType(5, Short))
        Me._GColor_5.Name = "_GColor_5"
        Me._GColor_5.Size = New System.Drawing.Size(122, 22)
        Me._GColor_5.Text = "雷電荷"
        '
        '_GColor_6
        '
        Me.GColor.SetIndex(Me._GColor_6, CType(6, Short))
        Me._GColor_6.Name = "_GColor_6"
        Me._GColor_6.Size = New System.Drawing.Size(122, 22)
        Me._GColor_6.Text = "雷長"
        '
        'Hic
        '
        Me.Hic.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._HihColor_0, Me._HihColor_1, Me._HihColor_2, Me._HihColor_3, Me._HihColor_4, Me._HihColor_5, Me._HihColor_6, Me._HihColor_7, Me._HihColor_8, Me._HihColor_9, Me._HihColor_10, Me._HihColor_11, Me._HihColor_13, Me._HihColor_12, Me._HihColor_15})
        Me.Hic.Name = "Hic"
        Me.Hic.Size = New System.Drawing.Size(190, 22)
        Me.Hic.Text = "高圧線表示色"
        '
        '_HihColor_0
        '
        Me._HihColor_0.Checked = True
        Me._HihColor_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HihColor.SetIndex(Me._HihColor_0, CType(0, Short))
        Me._HihColor_0.Name = "_HihColor_0"
        Me._HihColor_0.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_0.Text = "フィーダ別"
        '
        '_HihColor_1
        '
        Me.HihColor.SetIndex(Me._HihColor_1, CType(1, Short))
        Me._HihColor_1.Name = "_HihColor_1"
        Me._HihColor_1.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_1.Text = "太さ別"
        '
        '_HihColor_2
        '
        Me.HihColor.SetIndex(Me._HihColor_2, CType(2, Short))
        Me._HihColor_2.Name = "_HihColor_2"
        Me._HihColor_2.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_2.Text = "黒一色"
        '
        '_HihColor_3
        '
        Me.HihColor.SetIndex(Me._HihColor_3, CType(3, Short))
        Me._HihColor_3.Name = "_HihColor_3"
        Me._HihColor_3.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_3.Text = "選択フィーダ抽出(赤)"
        '
        '_HihColor_4
        '
        Me.HihColor.SetIndex(Me._HihColor_4, CType(4, Short))
        Me._HihColor_4.Name = "_HihColor_4"
        Me._HihColor_4.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_4.Text = "選択フィーダ抽出(太さ別)"
        '
        '_HihColor_5
        '
        Me.HihColor.SetIndex(Me._HihColor_5, CType(5, Short))
        Me._HihColor_5.Name = "_HihColor_5"
        Me._HihColor_5.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_5.Text = "選択フィーダ抽出(フィーダ別)"
        '
        '_HihColor_6
        '
        Me.HihColor.SetIndex(Me._HihColor_6, CType(6, Short))
        Me._HihColor_6.Name = "_HihColor_6"
        Me._HihColor_6.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_6.Text = "選択フィーダ抽出(太さ強調)"
        '
        '_HihColor_7
        '
        Me.HihColor.SetIndex(Me._HihColor_7, CType(7, Short))
        Me._HihColor_7.Name = "_HihColor_7"
        Me._HihColor_7.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_7.Text = "選択フィーダ抽出(送電･停電別)"
        '
        '_HihColor_8
        '
        Me.HihColor.SetIndex(Me._HihColor_8, CType(8, Short))
        Me._HihColor_8.Name = "_HihColor_8"
        Me._HihColor_8.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_8.Text = "送電･停電別色分け"
        '
        '_HihColor_9
        '
        Me.HihColor.SetIndex(Me._HihColor_9, CType(9, Short))
        Me._HihColor_9.Name = "_HihColor_9"
        Me._HihColor_9.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_9.Text = "バンク別"
        '
        '_HihColor_10
        '
        Me.HihColor.SetIndex(Me._HihColor_10, CType(10, Short))
        Me._HihColor_10.Name = "_HihColor_10"
        Me._HihColor_10.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_10.Text = "電気所別"
        '
        '_HihColor_11
        '
        Me.HihColor.SetIndex(Me._HihColor_11, CType(11, Short))
        Me._HihColor_11.Name = "_HihColor_11"
        Me._HihColor_11.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_11.Text = "太さ別(銅線抽出)"
        '
        '_HihColor_13
        '
        Me.HihColor.SetIndex(Me._HihColor_13, CType(13, Short))
        Me._HihColor_13.Name = "_HihColor_13"
        Me._HihColor_13.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_13.Text = "太さ別(銅撚線抽出)"
        '
        '_HihColor_12
        '
        Me.HihColor.SetIndex(Me._HihColor_12, CType(12, Short))
        Me._HihColor_12.Name = "_HihColor_12"
        Me._HihColor_12.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_12.Text = "太さ別(AL線抽出)"
        '
        '_HihColor_15
        '
        Me.HihColor.SetIndex(Me._HihColor_15, CType(15, Short))
        Me._HihColor_15.Name = "_HihColor_15"
        Me._HihColor_15.Size = New System.Drawing.Size(228, 22)
        Me._HihColor_15.Text = "方式別"
        '
        'L_Color
        '
        Me.L_Color.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.L_Al})
        Me.L_Color.Name = "L_Color"
        Me.L_Color.Size = New System.Drawing.Size(190, 22)
        Me.L_Color.Text = "低圧線表示色"
        '
        'L_Al
        '
        Me.L_Al.Name = "L_Al"
        Me.L_Al.Size = New System.Drawing.Size(136, 22)
        Me.L_Al.Text = "アルミ線強調"
        '
        'KaiC
        '
        Me.KaiC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._KaiCol_0, Me._KaiCol_1, Me._KaiCol_2, Me._KaiCol_3, Me._KaiCol_4, Me._KaiCol_5, Me._KaiCol_6})
        Me.KaiC.Name = "KaiC"
        Me.KaiC.Size = New System.Drawing.Size(190, 22)
        Me.KaiC.Text = "開閉器表示色"
        '
        '_KaiCol_0
        '
        Me._KaiCol_0.Checked = True
        Me._KaiCol_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KaiCol.SetIndex(Me._KaiCol_0, CType(0, Short))
        Me._KaiCol_0.Name = "_KaiCol_0"
        Me._KaiCol_0.Size = New System.Drawing.Size(206, 22)
        Me._KaiCol_0.Text = "フィーダ別"
        '
        '_KaiCol_1
        '
        Me.KaiCol.SetIndex(Me._KaiCol_1, CType(1, Short))
        Me._KaiCol_1.Name = "_KaiCol_1"
        Me._KaiCol_1.Size = New System.Drawing.Size(206, 22)
        Me._KaiCol_1.Text = "容量別"
        '
        '_KaiCol_2
        '
        Me.KaiCol.SetIndex(Me._KaiCol_2, CType(2, Short))
        Me._KaiCol_2.Name = "_KaiCol_2"
        Me._KaiCol_2.Size = New System.Drawing.Size(206, 22)
        Me._KaiCol_2.Text = "入・切別"
        '
        '_KaiCol_3
        '
        Me.KaiCol.SetIndex(Me._KaiCol_3, CType(3, Short))
        Me._KaiCol_3.Name = "_KaiCol_3"
        Me._KaiCol_3.Size = New System.Drawing.Size(206, 22)
        Me._KaiCol_3.Text = "選択フィーダ(容量別)"
        '
        '_KaiCol_4
        '
        Me.KaiCol.SetIndex(Me._KaiCol_4, CType(4, Short))
        Me._KaiCol_4.Name = "_KaiCol_4"
        Me._KaiCol_4.Size = New System.Drawing.Size(206, 22)
        Me._KaiCol_4.Text = "選択フィーダ(入・切別)"
        '
        '_KaiCol_5
        '
        Me.KaiCol.SetIndex(Me._KaiCol_5, CType(5, Short))
        Me._KaiCol_5.Name = "_KaiCol_5"
        Me._KaiCol_5.Size = New System.Drawing.Size(206, 22)
        Me._KaiCol_5.Text = "選択フィーダ抽出(フィーダ別)"
        '
        '_KaiCol_6
        '
        Me.KaiCol.SetIndex(Me._KaiCol_6, CType(6, Short))
        Me._KaiCol_6.Name = "_KaiCol_6"
        Me._KaiCol_6.Size = New System.Drawing.Size(206, 22)
        Me._KaiCol_6.Text = "黒"
        '
        'TrC
        '
        Me.TrC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._TrCol_0, Me._TrCol_1, Me._TrCol_2, Me._TrCol_3, Me._TrCol_4, Me._TrCol_5})
        Me.TrC.Name = "TrC"
        Me.TrC.Size = New System.Drawing.Size(190, 22)
        Me.TrC.Text = "トランス表示色"
        '
        '_TrCol_0
        '
        Me._TrCol_0.Checked = True
        Me._TrCol_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TrCol.SetIndex(Me._TrCol_0, CType(0, Short))
        Me._TrCol_0.Name = "_TrCol_0"
        Me._TrCol_0.Size = New System.Drawing.Size(200, 22)
        Me._TrCol_0.Text = "フィーダ別"
        '
        '_TrCol_1
        '
        Me.TrCol.SetIndex(Me._TrCol_1, CType(1, Short))
        Me._TrCol_1.Name = "_TrCol_1"
        Me._TrCol_1.Size = New System.Drawing.Size(200, 22)
        Me._TrCol_1.Text = "タップ別"
        '
        '_TrCol_2
        '
        Me.TrCol.SetIndex(Me._TrCol_2, CType(2, Short))
        Me._TrCol_2.Name = "_TrCol_2"
        Me._TrCol_2.Size = New System.Drawing.Size(200, 22)
        Me._TrCol_2.Text = "製造年"
        '
        '_TrCol_3
        '
        Me.TrCol.SetIndex(Me._TrCol_3, CType(3, Short))
        Me._TrCol_3.Name = "_TrCol_3"
        Me._TrCol_3.Size = New System.Drawing.Size(200, 22)
        Me._TrCol_3.Text = "選択フィーダ抽出(赤)"
        '
        '_TrCol_4
        '
        Me.TrCol.SetIndex(Me._TrCol_4, CType(4, Short))
        Me._TrCol_4.Name = "_TrCol_4"
        Me._TrCol_4.Size = New System.Drawing.Size(200, 22)
        Me._TrCol_4.Text = "選択フィーダ抽出(タップ別)"
        '
        '_TrCol_5
        '
        Me.TrCol.SetIndex(Me._TrCol_5, CType(5, Short))
        Me._TrCol_5.Name = "_TrCol_5"
        Me._TrCol_5.Size = New System.Drawing.Size(200, 22)
        Me._TrCol_5.Text = "PCB管理Tr赤"
        '
        'Bcol
        '
        Me.Bcol.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MapCol_0, Me._MapCol_1, Me._MapCol_2})
        Me.Bcol.Name = "Bcol"
        Me.Bcol.Size = New System.Drawing.Size(190, 22)
        Me.Bcol.Text = "地図カラー"
        Me.Bcol.Visible = False
        '
        '_MapCol_0
        '
        Me.MapCol.SetIndex(Me._MapCol_0, CType(0, Short))
        Me._MapCol_0.Name = "_MapCol_0"
        Me._MapCol_0.Size = New System.Drawing.Size(143, 22)
        Me._MapCol_0.Text = "地図強調"
        '
        '_MapCol_1
        '
        Me._MapCol_1.Checked = True
        Me._MapCol_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MapCol.SetIndex(Me._MapCol_1, CType(1, Short))
        Me._MapCol_1.Name = "_MapCol_1"
        Me._MapCol_1.Size = New System.Drawing.Size(143, 22)
        Me._MapCol_1.Text = "ノーマル"
        '
        '_MapCol_2
        '
        Me.MapCol.SetIndex(Me._MapCol_2, CType(2, Short))
        Me._MapCol_2.Name = "_MapCol_2"
        Me._MapCol_2.Size = New System.Drawing.Size(143, 22)
        Me._MapCol_2.Text = "文字のみ強調"
        '
        'Debu
        '
        Me.Debu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._HiWid_0, Me._HiWid_1})
        Me.Debu.Name = "Debu"
        Me.Debu.Size = New System.Drawing.Size(190, 22)
        Me.Debu.Text = "高圧線太さ"
        '
        '_HiWid_0
        '
        Me._HiWid_0.Checked = True
        Me._HiWid_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HiWid.SetIndex(Me._HiWid_0, CType(0, Short))
        Me._HiWid_0.Name = "_HiWid_0"
        Me._HiWid_0.Size = New System.Drawing.Size(169, 22)
        Me._HiWid_0.Text = "三相線路を太くする"
        '
        '_HiWid_1
        '
        Me.HiWid.SetIndex(Me._HiWid_1, CType(1, Short))
        Me._HiWid_1.Name = "_HiWid_1"
        Me._HiWid_1.Size = New System.Drawing.Size(169, 22)
        Me._HiWid_1.Text = "電線を太く表示"
        '
        'TrWid
        '
        Me.TrWid.Name = "TrWid"
        Me.TrWid.Size = New System.Drawing.Size(190, 22)
        Me.TrWid.Text = "変圧器を太くする"
        '
        'YouQ
        '
        Me.YouQ.Name = "YouQ"
        Me.YouQ.Size = New System.Drawing.Size(190, 22)
        Me.YouQ.Text = "遊休低圧線表示"
        '
        '選択フィーダ以外非表示ToolStripMenuItem
        '
        Me.選択フィーダ以外非表示ToolStripMenuItem.Name = "選択フィーダ以外非表示ToolStripMenuItem"
        Me.選択フィーダ以外非表示ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.選択フィーダ以外非表示ToolStripMenuItem.Text = "選択フィーダ以外非表示"
        '
        '本柱鉄筋別ToolStripMenuItem
        '
        Me.本柱鉄筋別ToolStripMenuItem.Name = "本柱鉄筋別ToolStripMenuItem"
        Me.本柱鉄筋別ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.本柱鉄筋別ToolStripMenuItem.Text = "本柱鉄筋種別"
        '
        '_Help_4
        '
        Me._Help_4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Help_0, Me._Help_1, Me._Help_2, Me.ToolStripMenuItem1, Me.APLin, Me.APPi, Me._Help_3, Me.公開地番図ToolStripMenuItem, Me.リンクToolStripMenuItem})
        Me._Help_4.Name = "_Help_4"
        Me._Help_4.Size = New System.Drawing.Size(48, 20)
        Me._Help_4.Text = "ヘルプ"
        '
        '_Help_0
        '
        Me.Help.SetIndex(Me._Help_0, CType(0, Short))
        Me._Help_0.Name = "_Help_0"
        Me._Help_0.Size = New System.Drawing.Size(236, 22)
        Me._Help_0.Text = "説明書のページ"
        '
        '_Help_1
        '
        Me.Help.SetIndex(Me._Help_1, CType(1, Short))
        Me._Help_1.Name = "_Help_1"
        Me._Help_1.Size = New System.Drawing.Size(236, 22)
        Me._Help_1.Text = "停電情報クイックスタートマニュアル"
        '
        '_Help_2
        '
        Me.Help.SetIndex(Me._Help_2, CType(2, Short))
        Me._Help_2.Name = "_Help_2"
        Me._Help_2.Size = New System.Drawing.Size(236, 22)
        Me._Help_2.Text = "停電情報HP"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(236, 22)
        Me.ToolStripMenuItem1.Text = "電力会社停電情報HP"
        '
        'APLin
        '
        Me.APLin.Enabled = False
        Me.APLin.Name = "APLin"
        Me.APLin.Size = New System.Drawing.Size(236, 22)
        Me.APLin.Text = "APIライン"
        Me.APLin.Visible = False
        '
        'APPi
        '
        Me.APPi.Enabled = False
        Me.APPi.Name = "APPi"
        Me.APPi.Size = New System.Drawing.Size(236, 22)
        Me.APPi.Text = "API円"
        Me.APPi.Visible = False
        '
        '_Help_3
        '
        Me.Help.SetIndex(Me._Help_3, CType(3, Short))
        Me._Help_3.Name = "_Help_3"
        Me._Help_3.Size = New System.Drawing.Size(236, 22)
        Me._Help_3.Text = "雨雲ズームレーダー"
        '
        '公開地番図ToolStripMenuItem
        '
        Me.公開地番図ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.石狩市ToolStripMenuItem, Me.富良野市ToolStripMenuItem, Me.江別市ToolStripMenuItem, Me.EMAFF農地ナビToolStripMenuItem, Me.公図共有サイトToolStripMenuItem, Me.滝上地銀分布図ToolStripMenuItem, Me.MAPLEToolStripMenuItem, Me.EkensinMapToolStripMenuItem})
        Me.公開地番図ToolStripMenuItem.Name = "公開地番図ToolStripMenuItem"
        Me.公開地番図ToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.公開地番図ToolStripMenuItem.Text = "地番図公開サイト"
        '
        '石狩市ToolStripMenuItem
        '
        Me.石狩市ToolStripMenuItem.Name = "石狩市ToolStripMenuItem"
        Me.石狩市ToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.石狩市ToolStripMenuItem.Text = "石狩市"
        '
        '富良野市ToolStripMenuItem
        '
        Me.富良野市ToolStripMenuItem.Name = "富良野市ToolStripMenuItem"
        Me.富良野市ToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.富良野市ToolStripMenuItem.Text = "富良野市"
        '
        '江別市ToolStripMenuItem
        '
        Me.江別市ToolStripMenuItem.Name = "江別市ToolStripMenuItem"
        Me.江別市ToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.江別市ToolStripMenuItem.Text = "江別市"
        '
        'EMAFF農地ナビToolStripMenuItem
        '
        Me.EMAFF農地ナビToolStripMenuItem.Name = "EMAFF農地ナビToolStripMenuItem"
        Me.EMAFF農地ナビToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.EMAFF農地ナビToolStripMenuItem.Text = "eMAFF農地ナビ"
        '
        '公図共有サイトToolStripMenuItem
        '
        Me.公図共有サイトToolStripMenuItem.Name = "公図共有サイトToolStripMenuItem"
        Me.公図共有サイトToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.公図共有サイトToolStripMenuItem.Text = "公図共有サイト"
        '
        '滝上地銀分布図ToolStripMenuItem
        '
        Me.滝上地銀分布図ToolStripMenuItem.Name = "滝上地銀分布図ToolStripMenuItem"
        Me.滝上地銀分布図ToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.滝上地銀分布図ToolStripMenuItem.Text = "滝上地番分布図"
        '
        'MAPLEToolStripMenuItem
        '
        Me.MAPLEToolStripMenuItem.Name = "MAPLEToolStripMenuItem"
        Me.MAPLEToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.MAPLEToolStripMenuItem.Text = "MAPPLE地図ビュアー"
        '
        'EkensinMapToolStripMenuItem
        '
        Me.EkensinMapToolStripMenuItem.Name = "EkensinMapToolStripMenuItem"
        Me.EkensinMapToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.EkensinMapToolStripMenuItem.Text = "e-kensin Map"
        '
        'リンクToolStripMenuItem
        '
        Me.リンクToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.次期自動化システム座標登録説明ページToolStripMenuItem, Me.電柱座標補正データ自動入力システム説明ページToolStripMenuItem, Me.配電総合システム用メッシュ地図作成システム説明ページToolStripMenuItem, Me.電柱たわみ量計測ソフトToolStripMenuItem})
        Me.リンクToolStripMenuItem.Name = "リンクToolStripMenuItem"
        Me.リンクToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.リンクToolStripMenuItem.Text = "リンク"
        '
        '次期自動化システム座標登録説明ページToolStripMenuItem
        '
        Me.次期自動化システム座標登録説明ページToolStripMenuItem.Name = "次期自動化システム座標登録説明ページToolStripMenuItem"
        Me.次期自動化システム座標登録説明ページToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.次期自動化システム座標登録説明ページToolStripMenuItem.Text = "次期自動化システム座標登録説明ページ"
        '
        '電柱座標補正データ自動入力システム説明ページToolStripMenuItem
        '
        Me.電柱座標補正データ自動入力システム説明ページToolStripMenuItem.Name = "電柱座標補正データ自動入力システム説明ページToolStripMenuItem"
        Me.電柱座標補正データ自動入力システム説明ページToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.電柱座標補正データ自動入力システム説明ページToolStripMenuItem.Text = "電柱座標補正データ自動入力システム説明ページ"
        '
        '配電総合システム用メッシュ地図作成システム説明ページToolStripMenuItem
        '
        Me.配電総合システム用メッシュ地図作成システム説明ページToolStripMenuItem.Name = "配電総合システム用メッシュ地図作成システム説明ページToolStripMenuItem"
        Me.配電総合システム用メッシュ地図作成システム説明ページToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.配電総合システム用メッシュ地図作成システム説明ページToolStripMenuItem.Text = "配電総合システム用メッシュ地図作成システム説明ページ"
        '
        'LB4
        '
        Me.LB4.Name = "LB4"
        Me.LB4.Size = New System.Drawing.Size(12, 20)
        '
        'LB1
        '
        Me.LB1.Name = "LB1"
        Me.LB1.Size = New System.Drawing.Size(12, 20)
        '
        'LB2
        '
        Me.LB2.Name = "LB2"
        Me.LB2.Size = New System.Drawing.Size(12, 20)
        '
        'LB3
        '
        Me.LB3.Name = "LB3"
        Me.LB3.Size = New System.Drawing.Size(12, 20)
        '
        'LB5
        '
        Me.LB5.Name = "LB5"
        Me.LB5.Size = New System.Drawing.Size(12, 20)
        '
        'LBW
        '
        Me.LBW.Name = "LBW"
        Me.LBW.Size = New System.Drawing.Size(12, 20)
        '
        'Cx0
        '
        Me.Cx0.Name = "Cx0"
        Me.Cx0.Size = New System.Drawing.Size(12, 20)
        Me.Cx0.Visible = False
        '
        'Cx1
        '
        Me.Cx1.Name = "Cx1"
        Me.Cx1.Size = New System.Drawing.Size(12, 20)
        Me.Cx1.Visible = False
        '
        'MD
        '
        Me.MD.Name = "MD"
        Me.MD.Size = New System.Drawing.Size(12, 20)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(22, 20)
        Me.ToolStripMenuItem5.Text = " "
        '
        'MD2
        '
        Me.MD2.Name = "MD2"
        Me.MD2.Size = New System.Drawing.Size(38, 20)
        Me.MD2.Text = "MD"
        Me.MD2.Visible = False
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(540, 24)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(107, 20)
        Me.Check3.TabIndex = 59
        Me.Check3.Text = "時間変化確認"
        Me.Check3.UseVisualStyleBackColor = False
        Me.Check3.Visible = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.HScroll1)
        Me.Frame4.Controls.Add(Me.Label2)
        Me.Frame4.Controls.Add(Me.Image2)
        Me.Frame4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(543, 30)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(233, 47)
        Me.Frame4.TabIndex = 60
        Me.Frame4.TabStop = False
        Me.Frame4.Visible = False
        '
        'HScroll1
        '
        Me.HScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.HScroll1.Location = New System.Drawing.Point(38, 27)
        Me.HScroll1.Maximum = 32776
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HScroll1.Size = New System.Drawing.Size(189, 17)
        Me.HScroll1.TabIndex = 61
        Me.HScroll1.TabStop = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(116, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(0, 12)
        Me.Label2.TabIndex = 62
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(3, 17)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(32, 28)
        Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image2.TabIndex = 63
        Me.Image2.TabStop = False
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.SystemColors.Control
        Me.Frame12.Controls.Add(Me._Text8_5)
        Me.Frame12.Controls.Add(Me._Text8_4)
        Me.Frame12.Controls.Add(Me._Text8_3)
        Me.Frame12.Controls.Add(Me._Text8_2)
        Me.Frame12.Controls.Add(Me._Text8_1)
        Me.Frame12.Controls.Add(Me._Text8_0)
        Me.Frame12.Controls.Add(Me.Command19)
        Me.Frame12.Controls.Add(Me._Label15_8)
        Me.Frame12.Controls.Add(Me._Label15_2)
        Me.Frame12.Controls.Add(Me.Label16)
        Me.Frame12.Controls.Add(Me._Label15_7)
        Me.Frame12.Controls.Add(Me._Label15_6)
        Me.Frame12.Controls.Add(Me._Label15_5)
        Me.Frame12.Controls.Add(Me._Label15_4)
        Me.Frame12.Controls.Add(Me._Label15_3)
        Me.Frame12.Controls.Add(Me._Label15_1)
        Me.Frame12.Controls.Add(Me._Label15_0)
        Me.Frame12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(1056, 31)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(241, 49)
        Me.Frame12.TabIndex = 135
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "座標検索"
        Me.Frame12.Visible = False
        '
        '_Text8_5
        '
        Me._Text8_5.AcceptsReturn = True
        Me._Text8_5.BackColor = System.Drawing.SystemColors.Window
        Me._Text8_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text8_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text8_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.SetIndex(Me._Text8_5, CType(5, Short))
        Me._Text8_5.Location = New System.Drawing.Point(112, 28)
        Me._Text8_5.MaxLength = 0
        Me._Text8_5.Name = "_Text8_5"
        Me._Text8_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text8_5.Size = New System.Drawing.Size(33, 19)
        Me._Text8_5.TabIndex = 146
        Me._Text8_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text8_4
        '
        Me._Text8_4.AcceptsReturn = True
        Me._Text8_4.BackColor = System.Drawing.SystemColors.Window
        Me._Text8_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text8_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text8_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.SetIndex(Me._Text8_4, CType(4, Short))
        Me._Text8_4.Location = New System.Drawing.Point(72, 28)
        Me._Text8_4.MaxLength = 0
        Me._Text8_4.Name = "_Text8_4"
        Me._Text8_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text8_4.Size = New System.Drawing.Size(33, 19)
        Me._Text8_4.TabIndex = 144
        Me._Text8_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text8_3
        '
        Me._Text8_3.AcceptsReturn = True
        Me._Text8_3.BackColor = System.Drawing.SystemColors.Window
        Me._Text8_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text8_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text8_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.SetIndex(Me._Text8_3, CType(3, Short))
        Me._Text8_3.Location = New System.Drawing.Point(16, 28)
        Me._Text8_3.MaxLength = 0
        Me._Text8_3.Name = "_Text8_3"
        Me._Text8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text8_3.Size = New System.Drawing.Size(45, 19)
        Me._Text8_3.TabIndex = 142
        Me._Text8_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text8_2
        '
        Me._Text8_2.AcceptsReturn = True
        Me._Text8_2.BackColor = System.Drawing.SystemColors.Window
        Me._Text8_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text8_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text8_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.SetIndex(Me._Text8_2, CType(2, Short))
        Me._Text8_2.Location = New System.Drawing.Point(112, 12)
        Me._Text8_2.MaxLength = 0
        Me._Text8_2.Name = "_Text8_2"
        Me._Text8_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text8_2.Size = New System.Drawing.Size(33, 19)
        Me._Text8_2.TabIndex = 141
        Me._Text8_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text8_1
        '
        Me._Text8_1.AcceptsReturn = True
        Me._Text8_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text8_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text8_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text8_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.SetIndex(Me._Text8_1, CType(1, Short))
        Me._Text8_1.Location = New System.Drawing.Point(72, 12)
        Me._Text8_1.MaxLength = 0
        Me._Text8_1.Name = "_Text8_1"
        Me._Text8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text8_1.Size = New System.Drawing.Size(33, 19)
        Me._Text8_1.TabIndex = 139
        Me._Text8_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text8_0
        '
        Me._Text8_0.AcceptsReturn = True
        Me._Text8_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text8_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text8_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text8_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.SetIndex(Me._Text8_0, CType(0, Short))
        Me._Text8_0.Location = New System.Drawing.Point(16, 12)
        Me._Text8_0.MaxLength = 0
        Me._Text8_0.Name = "_Text8_0"
        Me._Text8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text8_0.Size = New System.Drawing.Size(45, 19)
        Me._Text8_0.TabIndex = 137
        Me._Text8_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Command19
        '
        Me.Command19.BackColor = System.Drawing.SystemColors.Control
        Me.Command19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command19.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command19.Location = New System.Drawing.Point(160, 26)
        Me.Command19.Name = "Command19"
        Me.Command19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command19.Size = New System.Drawing.Size(65, 19)
        Me.Command19.TabIndex = 136
        Me.Command19.Text = "シャンプ"
        Me.Command19.UseVisualStyleBackColor = False
        '
        '_Label15_8
        '
        Me._Label15_8.AutoSize = True
        Me._Label15_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label15_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label15_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.SetIndex(Me._Label15_8, CType(8, Short))
        Me._Label15_8.Location = New System.Drawing.Point(108, 12)
        Me._Label15_8.Name = "_Label15_8"
        Me._Label15_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_8.Size = New System.Drawing.Size(11, 12)
        Me._Label15_8.TabIndex = 152
        Me._Label15_8.Text = """"
        '
        '_Label15_2
        '
        Me._Label15_2.AutoSize = True
        Me._Label15_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label15_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label15_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.SetIndex(Me._Label15_2, CType(2, Short))
        Me._Label15_2.Location = New System.Drawing.Point(108, 28)
        Me._Label15_2.Name = "_Label15_2"
        Me._Label15_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_2.Size = New System.Drawing.Size(11, 12)
        Me._Label15_2.TabIndex = 151
        Me._Label15_2.Text = """"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(152, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(92, 11)
        Me.Label16.TabIndex = 150
        Me.Label16.Text = "度分に小数入力可"
        '
        '_Label15_7
        '
        Me._Label15_7.AutoSize = True
        Me._Label15_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label15_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label15_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.SetIndex(Me._Label15_7, CType(7, Short))
        Me._Label15_7.Location = New System.Drawing.Point(4, 32)
        Me._Label15_7.Name = "_Label15_7"
        Me._Label15_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_7.Size = New System.Drawing.Size(13, 12)
        Me._Label15_7.TabIndex = 149
        Me._Label15_7.Text = "N"
        '
        '_Label15_6
        '
        Me._Label15_6.AutoSize = True
        Me._Label15_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label15_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label15_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.SetIndex(Me._Label15_6, CType(6, Short))
        Me._Label15_6.Location = New System.Drawing.Point(4, 16)
        Me._Label15_6.Name = "_Label15_6"
        Me._Label15_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_6.Size = New System.Drawing.Size(12, 12)
        Me._Label15_6.TabIndex = 148
        Me._Label15_6.Text = "E"
        '
        '_Label15_5
        '
        Me._Label15_5.AutoSize = True
        Me._Label15_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label15_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label15_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.SetIndex(Me._Label15_5, CType(5, Short))
        Me._Label15_5.Location = New System.Drawing.Point(176, 16)
        Me._Label15_5.Name = "_Label15_5"
        Me._Label15_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_5.Size = New System.Drawing.Size(11, 12)
        Me._Label15_5.TabIndex = 147
        Me._Label15_5.Text = """"
        '
        '_Label15_4
        '
        Me._Label15_4.AutoSize = True
        Me._Label15_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label15_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label15_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.SetIndex(Me._Label15_4, CType(4, Short))
        Me._Label15_4.Location = New System.Drawing.Point(148, 28)
        Me._Label15_4.Name = "_Label15_4"
        Me._Label15_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_4.Size = New System.Drawing.Size(7, 12)
        Me._Label15_4.TabIndex = 145
        Me._Label15_4.Text = "'"
        '
        '_Label15_3
        '
        Me._Label15_3.AutoSize = True
        Me._Label15_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label15_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label15_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.SetIndex(Me._Label15_3, CType(3, Short))
        Me._Label15_3.Location = New System.Drawing.Point(64, 28)
        Me._Label15_3.Name = "_Label15_3"
        Me._Label15_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_3.Size = New System.Drawing.Size(11, 12)
        Me._Label15_3.TabIndex = 143
        Me._Label15_3.Text = "゜"
        '
        '_Label15_1
        '
        Me._Label15_1.AutoSize = True
        Me._Label15_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label15_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label15_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.SetIndex(Me._Label15_1, CType(1, Short))
        Me._Label15_1.Location = New System.Drawing.Point(148, 12)
        Me._Label15_1.Name = "_Label15_1"
        Me._Label15_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_1.Size = New System.Drawing.Size(7, 12)
        Me._Label15_1.TabIndex = 140
        Me._Label15_1.Text = "'"
        '
        '_Label15_0
        '
        Me._Label15_0.AutoSize = True
        Me._Label15_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label15_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label15_0.ForeColor = System.Drawing.SystemColors.ControlText
    End Sub
#End Region
End Class
