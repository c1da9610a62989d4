Partial Class Form2
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Picture4 = New System.Windows.Forms.PictureBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Frame17 = New System.Windows.Forms.GroupBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IEで開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プレビュー表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ダウンロードToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.画像GPS変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.座標変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ストリートビュー表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoogleMap表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GMapURL貼り付けToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.座標貼り付けToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.住所取得ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.標高取得ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.座標コピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.地図中心移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.電柱NoコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.P管理NoコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.地番図読み込みToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.地番図削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XY座標コピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.Frame18 = New System.Windows.Forms.GroupBox()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.DxIn = New System.Windows.Forms.TextBox()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.DyIn = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.電柱たわみ量計測ソフトToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Dim HPoint2MenuItem As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me._Image1_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame12.SuspendLayout()
        Me.Frame11.SuspendLayout()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame7.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame9.SuspendLayout()
        CType(Me.DGV3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame10.SuspendLayout()
        Me.Frame8.SuspendLayout()
        CType(Me.Picture9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.Picture2_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture2_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BzPR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Command13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Command3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Command6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Command8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Epaste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FraiLoood, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.G3D, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.All, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Haza, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HPoji, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Help, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HiKai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HiPrnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HiWid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HihColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IdoKeido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JyusyoB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KaiCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Kei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Kisuu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapBic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapSV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MesyuJyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RaiMesyuGet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RaiMs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sitn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tcex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TetuNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Text1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Text4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Text6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Text8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.raiLoood, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.市町村, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.時系列, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.自動更新, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.全停指定, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame6.SuspendLayout()
        Me.Frame13.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.Frame14.SuspendLayout()
        Me.Frame15.SuspendLayout()
        Me.Frame16.SuspendLayout()
        CType(Me.Picture4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame17.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame18.SuspendLayout()
        Me.SuspendLayout()
        '
        'HPoint2MenuItem
        '
        HPoint2MenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.電柱No下6付ToolStripMenuItem, Me.電柱No下12桁付ToolStripMenuItem})
        Me.HPoint.SetIndex(HPoint2MenuItem, CType(2, Short))
        HPoint2MenuItem.Name = "_HPoint_2"
        HPoint2MenuItem.Size = New System.Drawing.Size(199, 22)
        HPoint2MenuItem.Text = "ポイント情報(コメント表示)"
        '
        '電柱No下6付ToolStripMenuItem
        '
        Me.電柱No下6付ToolStripMenuItem.Name = "電柱No下6付ToolStripMenuItem"
        Me.電柱No下6付ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.電柱No下6付ToolStripMenuItem.Text = "電柱No下6 付"
        '
        '電柱No下12桁付ToolStripMenuItem
        '
        Me.電柱No下12桁付ToolStripMenuItem.Name = "電柱No下12桁付ToolStripMenuItem"
        Me.電柱No下12桁付ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.電柱No下12桁付ToolStripMenuItem.Text = "電柱No下12桁付"
        '
        '_Image1_1
        '
        Me._Image1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_1.Image = CType(resources.GetObject("_Image1_1.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_1, CType(1, Short))
        Me._Image1_1.Location = New System.Drawing.Point(20, 2)
        Me._Image1_1.Name = "_Image1_1"
        Me._Image1_1.Size = New System.Drawing.Size(20, 20)
        Me._Image1_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_1.TabIndex = 17
        Me._Image1_1.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Image1_1, "画面表示範囲を移動させます。")
        '
        '_Image1_2
        '
        Me._Image1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_2.Image = CType(resources.GetObject("_Image1_2.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_2, CType(2, Short))
        Me._Image1_2.Location = New System.Drawing.Point(0, 2)
        Me._Image1_2.Name = "_Image1_2"
        Me._Image1_2.Size = New System.Drawing.Size(20, 20)
        Me._Image1_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_2.TabIndex = 18
        Me._Image1_2.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Image1_2, "画面表示範囲を移動させます。")
        '
        '_Image1_3
        '
        Me._Image1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_3.Image = CType(resources.GetObject("_Image1_3.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_3, CType(3, Short))
        Me._Image1_3.Location = New System.Drawing.Point(40, 17)
        Me._Image1_3.Name = "_Image1_3"
        Me._Image1_3.Size = New System.Drawing.Size(20, 20)
        Me._Image1_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_3.TabIndex = 19
        Me._Image1_3.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Image1_3, "画面表示範囲を移動させます。")
        '
        '_Image1_5
        '
        Me._Image1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_5.Image = CType(resources.GetObject("_Image1_5.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_5, CType(5, Short))
        Me._Image1_5.Location = New System.Drawing.Point(0, 17)
        Me._Image1_5.Name = "_Image1_5"
        Me._Image1_5.Size = New System.Drawing.Size(20, 20)
        Me._Image1_5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_5.TabIndex = 20
        Me._Image1_5.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Image1_5, "画面表示範囲を移動させます。")
        '
        '_Image1_6
        '
        Me._Image1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_6.Image = CType(resources.GetObject("_Image1_6.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_6, CType(6, Short))
        Me._Image1_6.Location = New System.Drawing.Point(40, 34)
        Me._Image1_6.Name = "_Image1_6"
        Me._Image1_6.Size = New System.Drawing.Size(20, 20)
        Me._Image1_6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_6.TabIndex = 21
        Me._Image1_6.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Image1_6, "画面表示範囲を移動させます。")
        '
        '_Image1_7
        '
        Me._Image1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_7.Image = CType(resources.GetObject("_Image1_7.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_7, CType(7, Short))
        Me._Image1_7.Location = New System.Drawing.Point(20, 34)
        Me._Image1_7.Name = "_Image1_7"
        Me._Image1_7.Size = New System.Drawing.Size(20, 20)
        Me._Image1_7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_7.TabIndex = 22
        Me._Image1_7.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Image1_7, "画面表示範囲を移動させます。")
        '
        '_Image1_8
        '
        Me._Image1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_8.Image = CType(resources.GetObject("_Image1_8.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_8, CType(8, Short))
        Me._Image1_8.Location = New System.Drawing.Point(0, 34)
        Me._Image1_8.Name = "_Image1_8"
        Me._Image1_8.Size = New System.Drawing.Size(20, 20)
        Me._Image1_8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_8.TabIndex = 23
        Me._Image1_8.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Image1_8, "画面表示範囲を移動させます。")
        '
        '_Image1_0
        '
        Me._Image1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_0.Image = CType(resources.GetObject("_Image1_0.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_0, CType(0, Short))
        Me._Image1_0.Location = New System.Drawing.Point(40, 0)
        Me._Image1_0.Name = "_Image1_0"
        Me._Image1_0.Size = New System.Drawing.Size(20, 20)
        Me._Image1_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_0.TabIndex = 24
        Me._Image1_0.TabStop = False
        Me.ToolTip1.SetToolTip(Me._Image1_0, "画面表示範囲を移動させます。")
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Fil, Me.E0, Me.停電, Me.FL, Me.Rai, Me.Col, Me._Help_4, Me.LB4, Me.LB1, Me.LB2, Me.LB3, Me.LB5, Me.LBW, Me.Cx0, Me.Cx1, Me.MD, Me.ToolStripMenuItem5, Me.MD2})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1436, 24)
        Me.MainMenu1.TabIndex = 138
        '
        'Fil
        '
        Me.Fil.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._raiLoood_0, Me._raiLoood_1, Me._raiLoood_2, Me._FraiLoood_0, Me._FraiLoood_1, Me.RaiMesyuPut, Me._RaiMesyuGet_0, Me._RaiMesyuGet_1, Me.雷out, Me.MFSet, Me._HiPrnt_0, Me._HiPrnt_1, Me._HiPrnt_2, Me._HiPrnt_3, Me._HiPrnt_4, Me._BzPR_0, Me._BzPR_1, Me._PSave_0, Me._PSave_1, Me.Hosyu, Me.KMLファイル読込, Me.ドローン飛行データ表示ToolStripMenuItem, Me.座標保存, Me.全設備DT転送ToolStripMenuItem, Me.表示範囲地図ダウンロードToolStripMenuItem, Me.AEnd})
        Me.Fil.Name = "Fil"
        Me.Fil.Size = New System.Drawing.Size(53, 20)
        Me.Fil.Text = "ファイル"
        '
        '_raiLoood_0
        '
        Me.raiLoood.SetIndex(Me._raiLoood_0, CType(0, Short))
        Me._raiLoood_0.Name = "_raiLoood_0"
        Me._raiLoood_0.Size = New System.Drawing.Size(225, 22)
        Me._raiLoood_0.Text = "雷データの読み込み(新規)"
        Me._raiLoood_0.Visible = False
        '
        '_raiLoood_1
        '
        Me.raiLoood.SetIndex(Me._raiLoood_1, CType(1, Short))
        Me._raiLoood_1.Name = "_raiLoood_1"
        Me._raiLoood_1.Size = New System.Drawing.Size(225, 22)
        Me._raiLoood_1.Text = "雷データの読み込み(追記)"
        Me._raiLoood_1.Visible = False
        '
        '_raiLoood_2
        '
        Me.raiLoood.SetIndex(Me._raiLoood_2, CType(2, Short))
        Me._raiLoood_2.Name = "_raiLoood_2"
        Me._raiLoood_2.Size = New System.Drawing.Size(225, 22)
        Me._raiLoood_2.Text = "過去雷直接読み込み"
        '
        '_FraiLoood_0
        '
        Me.FraiLoood.SetIndex(Me._FraiLoood_0, CType(0, Short))
        Me._FraiLoood_0.Name = "_FraiLoood_0"
        Me._FraiLoood_0.Size = New System.Drawing.Size(225, 22)
        Me._FraiLoood_0.Text = "ﾌﾗﾝｸﾘﾝJP雷DT読み込み(新規)"
        '
        '_FraiLoood_1
        '
        Me.FraiLoood.SetIndex(Me._FraiLoood_1, CType(1, Short))
        Me._FraiLoood_1.Name = "_FraiLoood_1"
        Me._FraiLoood_1.Size = New System.Drawing.Size(225, 22)
        Me._FraiLoood_1.Text = "ﾌﾗﾝｸﾘﾝJP雷DT読み込み(追記)"
        '
        'RaiMesyuPut
        '
        Me.RaiMesyuPut.Name = "RaiMesyuPut"
        Me.RaiMesyuPut.Size = New System.Drawing.Size(225, 22)
        Me.RaiMesyuPut.Text = "雷メッシュデータ保存"
        '
        '_RaiMesyuGet_0
        '
        Me.RaiMesyuGet.SetIndex(Me._RaiMesyuGet_0, CType(0, Short))
        Me._RaiMesyuGet_0.Name = "_RaiMesyuGet_0"
        Me._RaiMesyuGet_0.Size = New System.Drawing.Size(225, 22)
        Me._RaiMesyuGet_0.Text = "雷メッシュデータ読み込み(新規)"
        '
        '_RaiMesyuGet_1
        '
        Me.RaiMesyuGet.SetIndex(Me._RaiMesyuGet_1, CType(1, Short))
        Me._RaiMesyuGet_1.Name = "_RaiMesyuGet_1"
        Me._RaiMesyuGet_1.Size = New System.Drawing.Size(225, 22)
        Me._RaiMesyuGet_1.Text = "雷メッシュデータ読み込み(追記)"
        '
        '雷out
        '
        Me.雷out.Name = "雷out"
        Me.雷out.Size = New System.Drawing.Size(225, 22)
        Me.雷out.Text = "雷データCSV出力"
        '
        'MFSet
        '
        Me.MFSet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FSet, Me.MSV, Me._HPoji_0, Me._HPoji_1, Me.Cex})
        Me.MFSet.Name = "MFSet"
        Me.MFSet.Size = New System.Drawing.Size(225, 22)
        Me.MFSet.Text = "設定"
        '
        'FSet
        '
        Me.FSet.Name = "FSet"
        Me.FSet.Size = New System.Drawing.Size(273, 22)
        Me.FSet.Text = "アクセスポイントの設定"
        '
        'MSV
        '
        Me.MSV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MapSV_0, Me._MapSV_1, Me._MapSV_2, Me._MapSV_3, Me._MapSV_4, Me._MapSV_5, Me._MapSV_6, Me._MapSV_7, Me._MapSV_8, Me._MapSV_9, Me._MapSV_10})
        Me.MSV.Name = "MSV"
        Me.MSV.Size = New System.Drawing.Size(273, 22)
        Me.MSV.Text = "デフォルト支店"
        Me.MSV.Visible = False
        '
        '_MapSV_0
        '
        Me.MapSV.SetIndex(Me._MapSV_0, CType(0, Short))
        Me._MapSV_0.Name = "_MapSV_0"
        Me._MapSV_0.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_0.Text = "総研"
        '
        '_MapSV_1
        '
        Me.MapSV.SetIndex(Me._MapSV_1, CType(1, Short))
        Me._MapSV_1.Name = "_MapSV_1"
        Me._MapSV_1.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_1.Text = "旭川"
        '
        '_MapSV_2
        '
        Me.MapSV.SetIndex(Me._MapSV_2, CType(2, Short))
        Me._MapSV_2.Name = "_MapSV_2"
        Me._MapSV_2.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_2.Text = "北見"
        '
        '_MapSV_3
        '
        Me.MapSV.SetIndex(Me._MapSV_3, CType(3, Short))
        Me._MapSV_3.Name = "_MapSV_3"
        Me._MapSV_3.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_3.Text = "札幌"
        '
        '_MapSV_4
        '
        Me.MapSV.SetIndex(Me._MapSV_4, CType(4, Short))
        Me._MapSV_4.Name = "_MapSV_4"
        Me._MapSV_4.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_4.Text = "岩見沢"
        '
        '_MapSV_5
        '
        Me.MapSV.SetIndex(Me._MapSV_5, CType(5, Short))
        Me._MapSV_5.Name = "_MapSV_5"
        Me._MapSV_5.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_5.Text = "小樽"
        '
        '_MapSV_6
        '
        Me.MapSV.SetIndex(Me._MapSV_6, CType(6, Short))
        Me._MapSV_6.Name = "_MapSV_6"
        Me._MapSV_6.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_6.Text = "釧路"
        '
        '_MapSV_7
        '
        Me.MapSV.SetIndex(Me._MapSV_7, CType(7, Short))
        Me._MapSV_7.Name = "_MapSV_7"
        Me._MapSV_7.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_7.Text = "帯広"
        '
        '_MapSV_8
        '
        Me.MapSV.SetIndex(Me._MapSV_8, CType(8, Short))
        Me._MapSV_8.Name = "_MapSV_8"
        Me._MapSV_8.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_8.Text = "室蘭"
        '
        '_MapSV_9
        '
        Me.MapSV.SetIndex(Me._MapSV_9, CType(9, Short))
        Me._MapSV_9.Name = "_MapSV_9"
        Me._MapSV_9.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_9.Text = "苫小牧"
        '
        '_MapSV_10
        '
        Me.MapSV.SetIndex(Me._MapSV_10, CType(10, Short))
        Me._MapSV_10.Name = "_MapSV_10"
        Me._MapSV_10.Size = New System.Drawing.Size(110, 22)
        Me._MapSV_10.Text = "函館"
        '
        '_HPoji_0
        '
        Me.HPoji.SetIndex(Me._HPoji_0, CType(0, Short))
        Me._HPoji_0.Name = "_HPoji_0"
        Me._HPoji_0.Size = New System.Drawing.Size(273, 22)
        Me._HPoji_0.Text = "現在位置を起動時ホームポジションに設定"
        '
        '_HPoji_1
        '
        Me.HPoji.SetIndex(Me._HPoji_1, CType(1, Short))
        Me._HPoji_1.Name = "_HPoji_1"
        Me._HPoji_1.Size = New System.Drawing.Size(273, 22)
        Me._HPoji_1.Text = "ホームポジションのクリア"
        '
        'Cex
        '
        Me.Cex.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Tcex_0, Me._Tcex_1})
        Me.Cex.Name = "Cex"
        Me.Cex.Size = New System.Drawing.Size(273, 22)
        Me.Cex.Text = "地図サーバ確認"
        '
        '_Tcex_0
        '
        Me.Tcex.SetIndex(Me._Tcex_0, CType(0, Short))
        Me._Tcex_0.Name = "_Tcex_0"
        Me._Tcex_0.Size = New System.Drawing.Size(67, 22)
        '
        '_Tcex_1
        '
        Me.Tcex.SetIndex(Me._Tcex_1, CType(1, Short))
        Me._Tcex_1.Name = "_Tcex_1"
        Me._Tcex_1.Size = New System.Drawing.Size(67, 22)
        '
        '_HiPrnt_0
        '
        Me.HiPrnt.SetIndex(Me._HiPrnt_0, CType(0, Short))
        Me._HiPrnt_0.Name = "_HiPrnt_0"
        Me._HiPrnt_0.Size = New System.Drawing.Size(225, 22)
        Me._HiPrnt_0.Text = "印刷(横)"
        '
        '_HiPrnt_1
        '
        Me.HiPrnt.SetIndex(Me._HiPrnt_1, CType(1, Short))
        Me._HiPrnt_1.Name = "_HiPrnt_1"
        Me._HiPrnt_1.Size = New System.Drawing.Size(225, 22)
        Me._HiPrnt_1.Text = "印刷(横)+凡例"
        '
        '_HiPrnt_2
        '
        Me.HiPrnt.SetIndex(Me._HiPrnt_2, CType(2, Short))
        Me._HiPrnt_2.Name = "_HiPrnt_2"
        Me._HiPrnt_2.Size = New System.Drawing.Size(225, 22)
        Me._HiPrnt_2.Text = "印刷(縦,地図のみ)"
        '
        '_HiPrnt_3
        '
        Me.HiPrnt.SetIndex(Me._HiPrnt_3, CType(3, Short))
        Me._HiPrnt_3.Name = "_HiPrnt_3"
        Me._HiPrnt_3.Size = New System.Drawing.Size(225, 22)
        Me._HiPrnt_3.Text = "印刷(縦,２縮尺案内図)"
        '
        '_HiPrnt_4
        '
        Me.HiPrnt.SetIndex(Me._HiPrnt_4, CType(4, Short))
        Me._HiPrnt_4.Name = "_HiPrnt_4"
        Me._HiPrnt_4.Size = New System.Drawing.Size(225, 22)
        Me._HiPrnt_4.Text = "印刷(両面横,２縮尺案内図)"
        '
        '_BzPR_0
        '
        Me.BzPR.SetIndex(Me._BzPR_0, CType(0, Short))
        Me._BzPR_0.Name = "_BzPR_0"
        Me._BzPR_0.Size = New System.Drawing.Size(225, 22)
        Me._BzPR_0.Text = "ブラウザに表示(A4縦)"
        Me._BzPR_0.Visible = False
        '
        '_BzPR_1
        '
        Me.BzPR.SetIndex(Me._BzPR_1, CType(1, Short))
        Me._BzPR_1.Name = "_BzPR_1"
        Me._BzPR_1.Size = New System.Drawing.Size(225, 22)
        Me._BzPR_1.Text = "ブラウザに表示(A4横)"
        Me._BzPR_1.Visible = False
        '
        '_PSave_0
        '
        Me.PSave.SetIndex(Me._PSave_0, CType(0, Short))
        Me._PSave_0.Name = "_PSave_0"
        Me._PSave_0.Size = New System.Drawing.Size(225, 22)
        Me._PSave_0.Text = "画像のファイル出力(BMP)"
        '
        '_PSave_1
        '
        Me.PSave.SetIndex(Me._PSave_1, CType(1, Short))
        Me._PSave_1.Name = "_PSave_1"
        Me._PSave_1.Size = New System.Drawing.Size(225, 22)
        Me._PSave_1.Text = "画像のファイル出力(PNG)"
        '
        'Hosyu
        '
        Me.Hosyu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.k1Mesyu, Me.PDtLood})
        Me.Hosyu.Name = "Hosyu"
        Me.Hosyu.Size = New System.Drawing.Size(225, 22)
        Me.Hosyu.Text = "保守情報読み込み"
        '
        'k1Mesyu
        '
        Me.k1Mesyu.Name = "k1Mesyu"
        Me.k1Mesyu.Size = New System.Drawing.Size(134, 22)
        Me.k1Mesyu.Text = "メッシュ情報"
        '
        'PDtLood
        '
        Me.PDtLood.Name = "PDtLood"
        Me.PDtLood.Size = New System.Drawing.Size(134, 22)
        Me.PDtLood.Text = "ポイント情報"
        '
        'KMLファイル読込
        '
        Me.KMLファイル読込.Name = "KMLファイル読込"
        Me.KMLファイル読込.Size = New System.Drawing.Size(225, 22)
        Me.KMLファイル読込.Text = "KMLファイル読込"
        '
        'ドローン飛行データ表示ToolStripMenuItem
        '
        Me.ドローン飛行データ表示ToolStripMenuItem.Name = "ドローン飛行データ表示ToolStripMenuItem"
        Me.ドローン飛行データ表示ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ドローン飛行データ表示ToolStripMenuItem.Text = "ドローン飛行データ表示"
        '
        '座標保存
        '
        Me.座標保存.Enabled = False
        Me.座標保存.Name = "座標保存"
        Me.座標保存.Size = New System.Drawing.Size(225, 22)
        Me.座標保存.Text = "座標補正データ保存"
        '
        '全設備DT転送ToolStripMenuItem
        '
        Me.全設備DT転送ToolStripMenuItem.Name = "全設備DT転送ToolStripMenuItem"
        Me.全設備DT転送ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.全設備DT転送ToolStripMenuItem.Text = "全設備DT転送"
        Me.全設備DT転送ToolStripMenuItem.Visible = False
        '
        '表示範囲地図ダウンロードToolStripMenuItem
        '
        Me.表示範囲地図ダウンロードToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.サーバーToolStripMenuItem, Me.インターネットToolStripMenuItem})
        Me.表示範囲地図ダウンロードToolStripMenuItem.Name = "表示範囲地図ダウンロードToolStripMenuItem"
        Me.表示範囲地図ダウンロードToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.表示範囲地図ダウンロードToolStripMenuItem.Text = "表示範囲地図ダウンロード"
        Me.表示範囲地図ダウンロードToolStripMenuItem.Visible = False
        '
        'サーバーToolStripMenuItem
        '
        Me.サーバーToolStripMenuItem.Name = "サーバーToolStripMenuItem"
        Me.サーバーToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.サーバーToolStripMenuItem.Text = "サーバー"
        '
        'インターネットToolStripMenuItem
        '
        Me.インターネットToolStripMenuItem.Name = "インターネットToolStripMenuItem"
        Me.インターネットToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.インターネットToolStripMenuItem.Text = "インターネット"
        '
        'AEnd
        '
        Me.AEnd.Name = "AEnd"
        Me.AEnd.Size = New System.Drawing.Size(225, 22)
        Me.AEnd.Text = "終了"
        '
        'E0
        '
        Me.E0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ECopy, Me._Epaste_0, Me._Epaste_1, Me.ENo, Me.KNoJp, Me.SouSah, Me._IdoKeido_0, Me._IdoKeido_1, Me.JPG_DRG_Mov, Me.HeimenXY, Me._JyusyoB_0, Me._JyusyoB_1, Me.DJyusyo, Me.地番図取り込みToolStripMenuItem, Me._Kisuu_0, Me.ToolStripMenuItem3, Me.低圧線経路検索MenuItem, Me._Kisuu_1, Me.SouRot, Me.遊休低圧自動登録, Me.アンマッチ負荷, Me._Kei_0, Me._Kei_1, Me._Kei_2, Me._Kei_4, Me._Kei_3, Me.GPS利用ToolStripMenuItem})
        Me.E0.Name = "E0"
        Me.E0.Size = New System.Drawing.Size(73, 20)
        Me.E0.Text = "編集・検索"
        '
        'ECopy
        '
        Me.ECopy.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.凡例なしToolStripMenuItem, Me.倍画質ToolStripMenuItem, Me.中間レイアToolStripMenuItem})
        Me.ECopy.Name = "ECopy"
        Me.ECopy.Size = New System.Drawing.Size(276, 22)
        Me.ECopy.Text = "画像コピー"
        '
        '凡例なしToolStripMenuItem
        '
        Me.凡例なしToolStripMenuItem.Name = "凡例なしToolStripMenuItem"
        Me.凡例なしToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.凡例なしToolStripMenuItem.Text = "凡例なし"
        '
        '倍画質ToolStripMenuItem
        '
        Me.倍画質ToolStripMenuItem.Name = "倍画質ToolStripMenuItem"
        Me.倍画質ToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.倍画質ToolStripMenuItem.Text = "4倍画質"
        Me.倍画質ToolStripMenuItem.Visible = False
        '
        '中間レイアToolStripMenuItem
        '
        Me.中間レイアToolStripMenuItem.Name = "中間レイアToolStripMenuItem"
        Me.中間レイアToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.中間レイアToolStripMenuItem.Text = "中間レイア"
        '
        '_Epaste_0
        '
        Me._Epaste_0.Enabled = False
        Me.Epaste.SetIndex(Me._Epaste_0, CType(0, Short))
        Me._Epaste_0.Name = "_Epaste_0"
        Me._Epaste_0.Size = New System.Drawing.Size(276, 22)
        Me._Epaste_0.Text = "地図のグレー化"
        '
        '_Epaste_1
        '
        Me._Epaste_1.Enabled = False
        Me.Epaste.SetIndex(Me._Epaste_1, CType(1, Short))
        Me._Epaste_1.Name = "_Epaste_1"
        Me._Epaste_1.Size = New System.Drawing.Size(276, 22)
        Me._Epaste_1.Text = "地図の低コントラスト化"
        '
        'ENo
        '
        Me.ENo.Name = "ENo"
        Me.ENo.Size = New System.Drawing.Size(276, 22)
        Me.ENo.Text = "電柱No.検索"
        '
        'KNoJp
        '
        Me.KNoJp.Name = "KNoJp"
        Me.KNoJp.Size = New System.Drawing.Size(276, 22)
        Me.KNoJp.Text = "開閉器Noから検索"
        '
        'SouSah
        '
        Me.SouSah.Name = "SouSah"
        Me.SouSah.Size = New System.Drawing.Size(276, 22)
        Me.SouSah.Text = "送電線No検索"
        '
        '_IdoKeido_0
        '
        Me.IdoKeido.SetIndex(Me._IdoKeido_0, CType(0, Short))
        Me._IdoKeido_0.Name = "_IdoKeido_0"
        Me._IdoKeido_0.Size = New System.Drawing.Size(276, 22)
        Me._IdoKeido_0.Text = "緯度経度から検索(日本測地)"
        '
        '_IdoKeido_1
        '
        Me.IdoKeido.SetIndex(Me._IdoKeido_1, CType(1, Short))
        Me._IdoKeido_1.Name = "_IdoKeido_1"
        Me._IdoKeido_1.Size = New System.Drawing.Size(276, 22)
        Me._IdoKeido_1.Text = "緯度経度から検索(世界測地=GPS)"
        '
        'JPG_DRG_Mov
        '
        Me.JPG_DRG_Mov.Name = "JPG_DRG_Mov"
        Me.JPG_DRG_Mov.Size = New System.Drawing.Size(276, 22)
        Me.JPG_DRG_Mov.Text = "JPGドラッグによる場所検索"
        '
        'HeimenXY
        '
        Me.HeimenXY.Name = "HeimenXY"
        Me.HeimenXY.Size = New System.Drawing.Size(276, 22)
        Me.HeimenXY.Text = "平面直角座標位置検索"
        '
        '_JyusyoB_0
        '
        Me.JyusyoB.SetIndex(Me._JyusyoB_0, CType(0, Short))
        Me._JyusyoB_0.Name = "_JyusyoB_0"
        Me._JyusyoB_0.Size = New System.Drawing.Size(276, 22)
        Me._JyusyoB_0.Text = "住所一覧から検索(北海道)"
        '
        '_JyusyoB_1
        '
        Me.JyusyoB.SetIndex(Me._JyusyoB_1, CType(1, Short))
        Me._JyusyoB_1.Name = "_JyusyoB_1"
        Me._JyusyoB_1.Size = New System.Drawing.Size(276, 22)
        Me._JyusyoB_1.Text = "住所一覧から検索(全国)"
        '
        'DJyusyo
        '
        Me.DJyusyo.Name = "DJyusyo"
        Me.DJyusyo.Size = New System.Drawing.Size(276, 22)
        Me.DJyusyo.Text = "住所(ランドマーク)から直接検索"
        '
        '地番図取り込みToolStripMenuItem
        '
        Me.地番図取り込みToolStripMenuItem.ForeColor = System.Drawing.Color.Blue
        Me.地番図取り込みToolStripMenuItem.Name = "地番図取り込みToolStripMenuItem"
        Me.地番図取り込みToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.地番図取り込みToolStripMenuItem.Text = "法務局地番図投影"
        '
        '_Kisuu_0
        '
        Me._Kisuu_0.Enabled = False
        Me.Kisuu.SetIndex(Me._Kisuu_0, CType(0, Short))
        Me._Kisuu_0.Name = "_Kisuu_0"
        Me._Kisuu_0.Size = New System.Drawing.Size(276, 22)
        Me._Kisuu_0.Text = "指定範囲設備数検索"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(276, 22)
        Me.ToolStripMenuItem3.Text = "高圧線経路検索(ドローン飛行ルート作成)"
        '
        '低圧線経路検索MenuItem
        '
        Me.低圧線経路検索MenuItem.Name = "低圧線経路検索MenuItem"
        Me.低圧線経路検索MenuItem.Size = New System.Drawing.Size(276, 22)
        Me.低圧線経路検索MenuItem.Text = "低圧線経路検索(ドローン飛行ルート作成)"
        '
        '_Kisuu_1
        '
        Me._Kisuu_1.Enabled = False
        Me.Kisuu.SetIndex(Me._Kisuu_1, CType(1, Short))
        Me._Kisuu_1.Name = "_Kisuu_1"
        Me._Kisuu_1.Size = New System.Drawing.Size(276, 22)
        Me._Kisuu_1.Text = "指定範囲遊休低圧登録"
        Me._Kisuu_1.Visible = False
        '
        '_Kisuu_2: the item that Kisuu2 (停電範囲指定) mirrors; it sits in no menu.
        '
        Me.Kisuu.SetIndex(Me._Kisuu_2, CType(2, Short))
        Me._Kisuu_2.Name = "_Kisuu_2"
        Me._Kisuu_2.Text = "停電範囲指定"
        '
        'SouRot
        '
        Me.SouRot.Name = "SouRot"
        Me.SouRot.Size = New System.Drawing.Size(276, 22)
        Me.SouRot.Text = "送電線ルート検索(ドローン飛行ルート作成)"
        '
        '遊休低圧自動登録
        '
        Me.遊休低圧自動登録.Name = "遊休低圧自動登録"
        Me.遊休低圧自動登録.Size = New System.Drawing.Size(276, 22)
        Me.遊休低圧自動登録.Text = "ｾﾞﾛ負荷遊休低圧自動検索"
        '
        'アンマッチ負荷
        '
        Me.アンマッチ負荷.Name = "アンマッチ負荷"
        Me.アンマッチ負荷.Size = New System.Drawing.Size(276, 22)
        Me.アンマッチ負荷.Text = "フィーダアンマッチ負荷抽出"
        Me.アンマッチ負荷.Visible = False
        '
        '_Kei_0
        '
        Me.Kei.SetIndex(Me._Kei_0, CType(0, Short))
        Me._Kei_0.Name = "_Kei_0"
        Me._Kei_0.Size = New System.Drawing.Size(276, 22)
        Me._Kei_0.Text = "携帯地図URL作成"
        Me._Kei_0.Visible = False
        '
        '_Kei_1
        '
        Me.Kei.SetIndex(Me._Kei_1, CType(1, Short))
        Me._Kei_1.Name = "_Kei_1"
        Me._Kei_1.Size = New System.Drawing.Size(276, 22)
        Me._Kei_1.Text = "Google地図表示"
        Me._Kei_1.Visible = False
        '
        '_Kei_2
        '
        Me.Kei.SetIndex(Me._Kei_2, CType(2, Short))
        Me._Kei_2.Name = "_Kei_2"
        Me._Kei_2.Size = New System.Drawing.Size(276, 22)
        Me._Kei_2.Text = "ストリートビュー表示"
        Me._Kei_2.Visible = False
        '
        '_Kei_4
        '
        Me.Kei.SetIndex(Me._Kei_4, CType(4, Short))
        Me._Kei_4.Name = "_Kei_4"
        Me._Kei_4.Size = New System.Drawing.Size(276, 22)
        Me._Kei_4.Text = "住所取得"
        Me._Kei_4.Visible = False
        '
        '_Kei_3
        '
        Me.Kei.SetIndex(Me._Kei_3, CType(3, Short))
        Me._Kei_3.Name = "_Kei_3"
        Me._Kei_3.Size = New System.Drawing.Size(276, 22)
        Me._Kei_3.Text = "付箋入力"
        '
        'GPS利用ToolStripMenuItem
        '
        Me.GPS利用ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.現在位置表示ToolStripMenuItem, Me.中心移動ToolStripMenuItem, Me.軌跡を表示ToolStripMenuItem, Me.軌跡を保存ToolStripMenuItem, Me.軌跡を読み込みToolStripMenuItem})
        Me.GPS利用ToolStripMenuItem.Name = "GPS利用ToolStripMenuItem"
        Me.GPS利用ToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.GPS利用ToolStripMenuItem.Text = "GPS利用"
        '
        '現在位置表示ToolStripMenuItem
        '
        Me.現在位置表示ToolStripMenuItem.Name = "現在位置表示ToolStripMenuItem"
        Me.現在位置表示ToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.現在位置表示ToolStripMenuItem.Text = "現在位置表示"
        '
        '中心移動ToolStripMenuItem
        '
        Me.中心移動ToolStripMenuItem.Enabled = False
        Me.中心移動ToolStripMenuItem.Name = "中心移動ToolStripMenuItem"
        Me.中心移動ToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.中心移動ToolStripMenuItem.Text = "中心移動"
        '
        '軌跡を表示ToolStripMenuItem
        '
        Me.軌跡を表示ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.秒ToolStripMenuItem, Me.秒ToolStripMenuItem1})
        Me.軌跡を表示ToolStripMenuItem.Name = "軌跡を表示ToolStripMenuItem"
        Me.軌跡を表示ToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.軌跡を表示ToolStripMenuItem.Text = "軌跡を表示"
        '
        '秒ToolStripMenuItem
        '
        Me.秒ToolStripMenuItem.Checked = True
        Me.秒ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.秒ToolStripMenuItem.Name = "秒ToolStripMenuItem"
        Me.秒ToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.秒ToolStripMenuItem.Text = "1秒"
        '
        '秒ToolStripMenuItem1
        '
        Me.秒ToolStripMenuItem1.Name = "秒ToolStripMenuItem1"
        Me.秒ToolStripMenuItem1.Size = New System.Drawing.Size(98, 22)
        Me.秒ToolStripMenuItem1.Text = "20秒"
        '
        '軌跡を保存ToolStripMenuItem
        '
        Me.軌跡を保存ToolStripMenuItem.Name = "軌跡を保存ToolStripMenuItem"
        Me.軌跡を保存ToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.軌跡を保存ToolStripMenuItem.Text = "軌跡を保存"
        '
        '軌跡を読み込みToolStripMenuItem
        '
        Me.軌跡を読み込みToolStripMenuItem.Name = "軌跡を読み込みToolStripMenuItem"
        Me.軌跡を読み込みToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.軌跡を読み込みToolStripMenuItem.Text = "軌跡を読み込み"
        '
        '停電
        '
        Me.停電.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.停電エリアマップ, Me.ToolStripMenuItem2, Me.Kisuu2, Me.TEIDEN, Me.停電情報読み込み, Me.停電情報自動更新, Me.停電出力, Me.戸数計算, Me.時系列作成, Me.市町村別時系列, Me.TeiReSet, Me.St})
        Me.停電.Name = "停電"
        Me.停電.Size = New System.Drawing.Size(109, 20)
        Me.停電.Text = "☆停電・支店選択"
        '
        '停電エリアマップ
        '
        Me.停電エリアマップ.Name = "停電エリアマップ"
        Me.停電エリアマップ.Size = New System.Drawing.Size(226, 22)
        Me.停電エリアマップ.Text = "系統図表示"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(226, 22)
        Me.ToolStripMenuItem2.Text = "低圧線停電エリア表示"
        '
        'Kisuu2
        '
        Me.Kisuu2.Name = "Kisuu2"
        Me.Kisuu2.Size = New System.Drawing.Size(226, 22)
        Me.Kisuu2.Text = "停電範囲指定"
        '
        'TEIDEN
        '
        Me.TEIDEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._全停指定_0, Me._全停指定_1, Me._全停指定_2, Me._全停指定_3})
        Me.TEIDEN.Enabled = False
        Me.TEIDEN.Name = "TEIDEN"
        Me.TEIDEN.Size = New System.Drawing.Size(226, 22)
        Me.TEIDEN.Text = "選択フィーダ・バンク停電指定"
        Me.TEIDEN.Visible = False
        '
        '_全停指定_0
        '
        Me.全停指定.SetIndex(Me._全停指定_0, CType(0, Short))
        Me._全停指定_0.Name = "_全停指定_0"
        Me._全停指定_0.Size = New System.Drawing.Size(200, 22)
        Me._全停指定_0.Text = "選択フィーダ全停電"
        '
        '_全停指定_1
        '
        Me.全停指定.SetIndex(Me._全停指定_1, CType(1, Short))
        Me._全停指定_1.Name = "_全停指定_1"
        Me._全停指定_1.Size = New System.Drawing.Size(200, 22)
        Me._全停指定_1.Text = "選択フィーダ全送電"
        '
        '_全停指定_2
        '
        Me.全停指定.SetIndex(Me._全停指定_2, CType(2, Short))
        Me._全停指定_2.Name = "_全停指定_2"
        Me._全停指定_2.Size = New System.Drawing.Size(200, 22)
        Me._全停指定_2.Text = "選択フィーダ電源停電"
        '
        '_全停指定_3
        '
        Me.全停指定.SetIndex(Me._全停指定_3, CType(3, Short))
        Me._全停指定_3.Name = "_全停指定_3"
        Me._全停指定_3.Size = New System.Drawing.Size(200, 22)
        Me._全停指定_3.Text = "選択ﾌｨｰﾀﾞ電源停電解除"
        '
        '停電情報読み込み
        '
        Me.停電情報読み込み.Checked = True
        Me.停電情報読み込み.CheckState = System.Windows.Forms.CheckState.Checked
        Me.停電情報読み込み.Name = "停電情報読み込み"
        Me.停電情報読み込み.Size = New System.Drawing.Size(226, 22)
        Me.停電情報読み込み.Text = "最新停電情報読み込み"
        '
        '停電情報自動更新
        '
        Me.停電情報自動更新.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._自動更新_0, Me._自動更新_1})
        Me.停電情報自動更新.Name = "停電情報自動更新"
        Me.停電情報自動更新.Size = New System.Drawing.Size(226, 22)
        Me.停電情報自動更新.Text = "停電情報自動更新"
        '
        '_自動更新_0
        '
        Me.自動更新.SetIndex(Me._自動更新_0, CType(0, Short))
        Me._自動更新_0.Name = "_自動更新_0"
        Me._自動更新_0.Size = New System.Drawing.Size(156, 22)
        Me._自動更新_0.Text = "☆自動読み込み"
        '
        '_自動更新_1
        '
        Me._自動更新_1.Enabled = False
        Me.自動更新.SetIndex(Me._自動更新_1, CType(1, Short))
        Me._自動更新_1.Name = "_自動更新_1"
        Me._自動更新_1.Size = New System.Drawing.Size(156, 22)
        Me._自動更新_1.Text = "自動配信"
        Me._自動更新_1.Visible = False
        '
        '停電出力
        '
        Me.停電出力.Enabled = False
        Me.停電出力.Name = "停電出力"
        Me.停電出力.Size = New System.Drawing.Size(226, 22)
        Me.停電出力.Text = "停電情報配信"
        Me.停電出力.Visible = False
        '
        '戸数計算
        '
        Me.戸数計算.Name = "戸数計算"
        Me.戸数計算.Size = New System.Drawing.Size(226, 22)
        Me.戸数計算.Text = "☆フィーダ別停電戸数集計"
        '
        '時系列作成
        '
        Me.時系列作成.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._時系列_0, Me._時系列_1, Me._時系列_2})
        Me.時系列作成.Name = "時系列作成"
        Me.時系列作成.Size = New System.Drawing.Size(226, 22)
        Me.時系列作成.Text = "フィーダ別時系列停電戸数作成"
        '
        '_時系列_0
        '
        Me.時系列.SetIndex(Me._時系列_0, CType(0, Short))
        Me._時系列_0.Name = "_時系列_0"
        Me._時系列_0.Size = New System.Drawing.Size(110, 22)
        Me._時系列_0.Text = "配電線"
        '
        '_時系列_1
        '
        Me.時系列.SetIndex(Me._時系列_1, CType(1, Short))
        Me._時系列_1.Name = "_時系列_1"
        Me._時系列_1.Size = New System.Drawing.Size(110, 22)
        Me._時系列_1.Text = "電源"
        '
        '_時系列_2
        '
        Me.時系列.SetIndex(Me._時系列_2, CType(2, Short))
        Me._時系列_2.Name = "_時系列_2"
        Me._時系列_2.Size = New System.Drawing.Size(110, 22)
        Me._時系列_2.Text = "合計"
        '
        '市町村別時系列
        '
        Me.市町村別時系列.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._市町村_0, Me._市町村_1, Me._市町村_2})
        Me.市町村別時系列.Name = "市町村別時系列"
        Me.市町村別時系列.Size = New System.Drawing.Size(226, 22)
        Me.市町村別時系列.Text = "市町村別時系列戸数データ"
        '
        '_市町村_0
        '
        Me.市町村.SetIndex(Me._市町村_0, CType(0, Short))
        Me._市町村_0.Name = "_市町村_0"
        Me._市町村_0.Size = New System.Drawing.Size(110, 22)
        Me._市町村_0.Text = "配電線"
        '
        '_市町村_1
        '
        Me.市町村.SetIndex(Me._市町村_1, CType(1, Short))
        Me._市町村_1.Name = "_市町村_1"
        Me._市町村_1.Size = New System.Drawing.Size(110, 22)
        Me._市町村_1.Text = "電源"
        '
        '_市町村_2
        '
        Me.市町村.SetIndex(Me._市町村_2, CType(2, Short))
        Me._市町村_2.Name = "_市町村_2"
        Me._市町村_2.Size = New System.Drawing.Size(110, 22)
        Me._市町村_2.Text = "合計"
        '
        'TeiReSet
        '
        Me.TeiReSet.Name = "TeiReSet"
        Me.TeiReSet.Size = New System.Drawing.Size(226, 22)
        Me.TeiReSet.Text = "停電集計情報初期化"
        '
        'St
        '
        Me.St.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllSiten, Me._Sitn_0, Me._Sitn_1, Me._Sitn_2, Me._Sitn_3, Me._Sitn_4, Me._Sitn_5, Me._Sitn_6, Me._Sitn_7, Me._Sitn_8, Me._Sitn_9, Me._Sitn_10})
        Me.St.Name = "St"
        Me.St.Size = New System.Drawing.Size(226, 22)
        Me.St.Text = "支店"
        '
        'AllSiten
        '
        Me.AllSiten.Enabled = False
        Me.AllSiten.Name = "AllSiten"
        Me.AllSiten.Size = New System.Drawing.Size(155, 22)
        Me.AllSiten.Text = "停電有無チェック"
        Me.AllSiten.Visible = False
        '
        '_Sitn_0
        '
        Me._Sitn_0.Checked = True
        Me._Sitn_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Sitn.SetIndex(Me._Sitn_0, CType(0, Short))
        Me._Sitn_0.Name = "_Sitn_0"
        Me._Sitn_0.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_0.Text = "デフォルト"
        '
        '_Sitn_1
        '
        Me.Sitn.SetIndex(Me._Sitn_1, CType(1, Short))
        Me._Sitn_1.Name = "_Sitn_1"
        Me._Sitn_1.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_1.Text = "旭川"
        '
        '_Sitn_2
        '
        Me.Sitn.SetIndex(Me._Sitn_2, CType(2, Short))
        Me._Sitn_2.Name = "_Sitn_2"
        Me._Sitn_2.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_2.Text = "北見"
        '
        '_Sitn_3
        '
        Me.Sitn.SetIndex(Me._Sitn_3, CType(3, Short))
        Me._Sitn_3.Name = "_Sitn_3"
        Me._Sitn_3.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_3.Text = "札幌"
        '
        '_Sitn_4
        '
        Me.Sitn.SetIndex(Me._Sitn_4, CType(4, Short))
        Me._Sitn_4.Name = "_Sitn_4"
        Me._Sitn_4.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_4.Text = "岩見沢"
        '
        '_Sitn_5
        '
        Me.Sitn.SetIndex(Me._Sitn_5, CType(5, Short))
        Me._Sitn_5.Name = "_Sitn_5"
        Me._Sitn_5.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_5.Text = "小樽"
        '
        '_Sitn_6
        '
        Me.Sitn.SetIndex(Me._Sitn_6, CType(6, Short))
        Me._Sitn_6.Name = "_Sitn_6"
        Me._Sitn_6.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_6.Text = "釧路"
        '
        '_Sitn_7
        '
        Me.Sitn.SetIndex(Me._Sitn_7, CType(7, Short))
        Me._Sitn_7.Name = "_Sitn_7"
        Me._Sitn_7.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_7.Text = "帯広"
        '
        '_Sitn_8
        '
        Me.Sitn.SetIndex(Me._Sitn_8, CType(8, Short))
        Me._Sitn_8.Name = "_Sitn_8"
        Me._Sitn_8.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_8.Text = "室蘭"
        '
        '_Sitn_9
        '
        Me.Sitn.SetIndex(Me._Sitn_9, CType(9, Short))
        Me._Sitn_9.Name = "_Sitn_9"
        Me._Sitn_9.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_9.Text = "苫小牧"
        '
        '_Sitn_10
        '
        Me.Sitn.SetIndex(Me._Sitn_10, CType(10, Short))
        Me._Sitn_10.Name = "_Sitn_10"
        Me._Sitn_10.Size = New System.Drawing.Size(155, 22)
        Me._Sitn_10.Text = "函館"
        '
        'FL
        '
        Me.FL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SoudensenH, Me.Hi, Me.HosyuV, Me.Poto, Me.FusenMe, Me.設備画像})
        Me.FL.Name = "FL"
        Me.FL.Size = New System.Drawing.Size(67, 20)
        Me.FL.Text = "設備表示"
        '
        'SoudensenH
        '
        Me.SoudensenH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Souden, Me._TetuNo_0, Me._TetuNo_1, Me.地中ToolStripMenuItem})
        Me.SoudensenH.Name = "SoudensenH"
        Me.SoudensenH.Size = New System.Drawing.Size(146, 22)
        Me.SoudensenH.Text = "送電線"
        '
        'Souden
        '
        Me.Souden.Name = "Souden"
        Me.Souden.Size = New System.Drawing.Size(146, 22)
        Me.Souden.Text = "送電線を表示"
        '
        '_TetuNo_0
        '
        Me.TetuNo.SetIndex(Me._TetuNo_0, CType(0, Short))
        Me._TetuNo_0.Name = "_TetuNo_0"
        Me._TetuNo_0.Size = New System.Drawing.Size(146, 22)
        Me._TetuNo_0.Text = "鉄塔位置表示"
        '
        '_TetuNo_1
        '
        Me.TetuNo.SetIndex(Me._TetuNo_1, CType(1, Short))
        Me._TetuNo_1.Name = "_TetuNo_1"
        Me._TetuNo_1.Size = New System.Drawing.Size(146, 22)
        Me._TetuNo_1.Text = "鉄塔No表示"
        '
        '地中ToolStripMenuItem
        '
        Me.地中ToolStripMenuItem.Enabled = False
        Me.地中ToolStripMenuItem.Name = "地中ToolStripMenuItem"
        Me.地中ToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.地中ToolStripMenuItem.Text = "地中線表示"
        '
        'Hi
        '
        Me.Hi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Hih, Me._HiKai_0, Me._HiKai_1, Me.KaiNohyo, Me.HiAr, Me.HiSigi, Me.HiTr, Me.SVR, Me.HiLo, Me.Fuka, Me.Earth, Me.低風圧電線ToolStripMenuItem, Me.支持物ToolStripMenuItem, Me.個別管理高圧線データ使用ToolStripMenuItem, Me.地中管路ToolStripMenuItem, Me.マンホールハンドホールToolStripMenuItem, Me.座標位置補正データToolStripMenuItem, Me.不平衡荷重柱検索ToolStripMenuItem})
        Me.Hi.Name = "Hi"
        Me.Hi.Size = New System.Drawing.Size(146, 22)
        Me.Hi.Text = "配電線"
        '
        'Hih
        '
        Me.Hih.Name = "Hih"
        Me.Hih.Size = New System.Drawing.Size(208, 22)
        Me.Hih.Text = "高圧線"
        '
        '_HiKai_0
        '
        Me.HiKai.SetIndex(Me._HiKai_0, CType(0, Short))
        Me._HiKai_0.Name = "_HiKai_0"
        Me._HiKai_0.Size = New System.Drawing.Size(208, 22)
        Me._HiKai_0.Text = "一般開閉器"
        '
        '_HiKai_1
        '
        Me.HiKai.SetIndex(Me._HiKai_1, CType(1, Short))
        Me._HiKai_1.Name = "_HiKai_1"
        Me._HiKai_1.Size = New System.Drawing.Size(208, 22)
        Me._HiKai_1.Text = "高圧引込用開閉器"
        '
        'KaiNohyo
        '
        Me.KaiNohyo.Enabled = False
        Me.KaiNohyo.Name = "KaiNohyo"
        Me.KaiNohyo.Size = New System.Drawing.Size(208, 22)
        Me.KaiNohyo.Text = "開閉器No."
        '
        'HiAr
        '
        Me.HiAr.Name = "HiAr"
        Me.HiAr.Size = New System.Drawing.Size(208, 22)
        Me.HiAr.Text = "耐雷設備"
        '
        'HiSigi
        '
        Me.HiSigi.Enabled = False
        Me.HiSigi.Name = "HiSigi"
        Me.HiSigi.Size = New System.Drawing.Size(208, 22)
        Me.HiSigi.Text = "指示碍子"
        Me.HiSigi.Visible = False
        '
        'HiTr
        '
        Me.HiTr.Name = "HiTr"
        Me.HiTr.Size = New System.Drawing.Size(208, 22)
        Me.HiTr.Text = "変圧器"
        '
        'SVR
        '
        Me.SVR.Name = "SVR"
        Me.SVR.Size = New System.Drawing.Size(208, 22)
        Me.SVR.Text = "SVR･絶縁変圧器"
        '
        'HiLo
        '
        Me.HiLo.Name = "HiLo"
        Me.HiLo.Size = New System.Drawing.Size(208, 22)
        Me.HiLo.Text = "低圧・共同地線"
        '
        'Fuka
        '
        Me.Fuka.Name = "Fuka"
        Me.Fuka.Size = New System.Drawing.Size(208, 22)
        Me.Fuka.Text = "負荷・戸数情報"
        '
        'Earth
        '
        Me.Earth.Name = "Earth"
        Me.Earth.Size = New System.Drawing.Size(208, 22)
        Me.Earth.Text = "接地"
        '
        '低風圧電線ToolStripMenuItem
        '
        Me.低風圧電線ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SQToolStripMenuItem, Me.SQToolStripMenuItem1})
        Me.低風圧電線ToolStripMenuItem.Name = "低風圧電線ToolStripMenuItem"
        Me.低風圧電線ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.低風圧電線ToolStripMenuItem.Text = "低風圧電線"
        '
        'SQToolStripMenuItem
        '
        Me.SQToolStripMenuItem.Name = "SQToolStripMenuItem"
        Me.SQToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.SQToolStripMenuItem.Text = "95SQ"
        '
        'SQToolStripMenuItem1
        '
        Me.SQToolStripMenuItem1.Name = "SQToolStripMenuItem1"
        Me.SQToolStripMenuItem1.Size = New System.Drawing.Size(107, 22)
        Me.SQToolStripMenuItem1.Text = "200SQ"
        '
        '支持物ToolStripMenuItem
        '
        Me.支持物ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.本柱ToolStripMenuItem, Me.支線柱ToolStripMenuItem, Me.継柱ToolStripMenuItem, Me.支線支柱ToolStripMenuItem})
        Me.支持物ToolStripMenuItem.Name = "支持物ToolStripMenuItem"
        Me.支持物ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.支持物ToolStripMenuItem.Text = "支持物"
        '
        '本柱ToolStripMenuItem
        '
        Me.本柱ToolStripMenuItem.Name = "本柱ToolStripMenuItem"
        Me.本柱ToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.本柱ToolStripMenuItem.Text = "本柱"
        '
        '支線柱ToolStripMenuItem
        '
        Me.支線柱ToolStripMenuItem.Name = "支線柱ToolStripMenuItem"
        Me.支線柱ToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.支線柱ToolStripMenuItem.Text = "支線柱"
        '
        '継柱ToolStripMenuItem
        '
        Me.継柱ToolStripMenuItem.Name = "継柱ToolStripMenuItem"
        Me.継柱ToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.継柱ToolStripMenuItem.Text = "継柱"
        '
        '支線支柱ToolStripMenuItem
        '
        Me.支線支柱ToolStripMenuItem.Name = "支線支柱ToolStripMenuItem"
        Me.支線支柱ToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.支線支柱ToolStripMenuItem.Text = "支線・支柱"
        '
        '個別管理高圧線データ使用ToolStripMenuItem
        '
        Me.個別管理高圧線データ使用ToolStripMenuItem.Name = "個別管理高圧線データ使用ToolStripMenuItem"
        Me.個別管理高圧線データ使用ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.個別管理高圧線データ使用ToolStripMenuItem.Text = "個別管理高圧線データ使用"
        '
        '地中管路ToolStripMenuItem
        '
        Me.地中管路ToolStripMenuItem.Name = "地中管路ToolStripMenuItem"
        Me.地中管路ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.地中管路ToolStripMenuItem.Text = "地中管路"
        '
        'マンホールハンドホールToolStripMenuItem
        '
        Me.マンホールハンドホールToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.No表示ToolStripMenuItem})
        Me.マンホールハンドホールToolStripMenuItem.Name = "マンホールハンドホールToolStripMenuItem"
        Me.マンホールハンドホールToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.マンホールハンドホールToolStripMenuItem.Text = "マンホール・ハンドホール"
        '
        'No表示ToolStripMenuItem
        '
        Me.No表示ToolStripMenuItem.Enabled = False
        Me.No表示ToolStripMenuItem.Name = "No表示ToolStripMenuItem"
        Me.No表示ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.No表示ToolStripMenuItem.Text = "No表示"
        '
        '座標位置補正データToolStripMenuItem
        '
        Me.座標位置補正データToolStripMenuItem.Checked = True
        Me.座標位置補正データToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.座標位置補正データToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.旧ルート表示, Me.総合システムルート表示, Me.M超過柱表示ToolStripMenuItem, Me.ＭToolStripMenuItem, Me.MToolStripMenuItem, Me.高圧線座標あいまい検索ToolStripMenuItem, Me.自動化高圧線アンマッチ表示ToolStripMenuItem})
        Me.座標位置補正データToolStripMenuItem.Name = "座標位置補正データToolStripMenuItem"
        Me.座標位置補正データToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.座標位置補正データToolStripMenuItem.Text = "座標位置補正データ"
        '
        '旧ルート表示
        '
        Me.旧ルート表示.Name = "旧ルート表示"
        Me.旧ルート表示.Size = New System.Drawing.Size(230, 22)
        Me.旧ルート表示.Text = "電柱Noルートをグレーで表示"
        '
        '総合システムルート表示
        '
        Me.総合システムルート表示.Name = "総合システムルート表示"
        Me.総合システムルート表示.Size = New System.Drawing.Size(230, 22)
        Me.総合システムルート表示.Text = "総合システムルートをグレーで表示"
        '
        'M超過柱表示ToolStripMenuItem
        '
        Me.M超過柱表示ToolStripMenuItem.Name = "M超過柱表示ToolStripMenuItem"
        Me.M超過柱表示ToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.M超過柱表示ToolStripMenuItem.Text = "50m超過柱表示"
        '
        'ＭToolStripMenuItem
        '
        Me.ＭToolStripMenuItem.Name = "ＭToolStripMenuItem"
        Me.ＭToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ＭToolStripMenuItem.Text = "75m　〃"
        '
        'MToolStripMenuItem
        '
        Me.MToolStripMenuItem.Name = "MToolStripMenuItem"
        Me.MToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.MToolStripMenuItem.Text = "100m 〃"
        '
        '高圧線座標あいまい検索ToolStripMenuItem
        '
        Me.高圧線座標あいまい検索ToolStripMenuItem.Checked = True
        Me.高圧線座標あいまい検索ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.高圧線座標あいまい検索ToolStripMenuItem.Name = "高圧線座標あいまい検索ToolStripMenuItem"
        Me.高圧線座標あいまい検索ToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.高圧線座標あいまい検索ToolStripMenuItem.Text = "高圧線座標あいまい検索"
        '
        '自動化高圧線アンマッチ表示ToolStripMenuItem
        '
        Me.自動化高圧線アンマッチ表示ToolStripMenuItem.Name = "自動化高圧線アンマッチ表示ToolStripMenuItem"
        Me.自動化高圧線アンマッチ表示ToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.自動化高圧線アンマッチ表示ToolStripMenuItem.Text = "自動化高圧線アンマッチ表示"
        '
        '不平衡荷重柱検索ToolStripMenuItem
        '
        Me.不平衡荷重柱検索ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.管理対象CP強調ToolStripMenuItem, Me.リスト出力ToolStripMenuItem})
        Me.不平衡荷重柱検索ToolStripMenuItem.Name = "不平衡荷重柱検索ToolStripMenuItem"
        Me.不平衡荷重柱検索ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.不平衡荷重柱検索ToolStripMenuItem.Text = "不平衡荷重柱検索(Z17~)"
        '
        '管理対象CP強調ToolStripMenuItem
        '
        Me.管理対象CP強調ToolStripMenuItem.Name = "管理対象CP強調ToolStripMenuItem"
        Me.管理対象CP強調ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.管理対象CP強調ToolStripMenuItem.Text = "管理対象CP強調"
        '
        'リスト出力ToolStripMenuItem
        '
        Me.リスト出力ToolStripMenuItem.Enabled = False
        Me.リスト出力ToolStripMenuItem.Name = "リスト出力ToolStripMenuItem"
        Me.リスト出力ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.リスト出力ToolStripMenuItem.Text = "リスト出力"
        '
        'HosyuV
        '
        Me.HosyuV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._MesyuJyo_0, Me._MesyuJyo_1, Me._HPoint_0, Me._HPoint_1, HPoint2MenuItem, Me.HPointS, Me.任意文字表示ToolStripMenuItem})
        Me.HosyuV.Name = "HosyuV"
        Me.HosyuV.Size = New System.Drawing.Size(146, 22)
        Me.HosyuV.Text = "保守情報表示"
        '
        '_MesyuJyo_0
        '
        Me.MesyuJyo.SetIndex(Me._MesyuJyo_0, CType(0, Short))
        Me._MesyuJyo_0.Name = "_MesyuJyo_0"
        Me._MesyuJyo_0.Size = New System.Drawing.Size(199, 22)
        Me._MesyuJyo_0.Text = "メッシュ情報(枠色)"
        '
        '_MesyuJyo_1
        '
        Me.MesyuJyo.SetIndex(Me._MesyuJyo_1, CType(1, Short))
        Me._MesyuJyo_1.Name = "_MesyuJyo_1"
        Me._MesyuJyo_1.Size = New System.Drawing.Size(199, 22)
        Me._MesyuJyo_1.Text = "メッシュ情報(数値)"
        '
        '_HPoint_0
        '
        Me.HPoint.SetIndex(Me._HPoint_0, CType(0, Short))
        Me._HPoint_0.Name = "_HPoint_0"
        Me._HPoint_0.Size = New System.Drawing.Size(199, 22)
        Me._HPoint_0.Text = "ポイント情報(マーク)"
        '
        '_HPoint_1
        '
        Me.HPoint.SetIndex(Me._HPoint_1, CType(1, Short))
        Me._HPoint_1.Name = "_HPoint_1"
        Me._HPoint_1.Size = New System.Drawing.Size(199, 22)
        Me._HPoint_1.Text = "ポイント情報(数値)"
        '
        'HPointS
        '
        Me.HPointS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._PSZ_0, Me._PSZ_1, Me._PSZ_2, Me._PSZ_3, Me._PSZ_4})
        Me.HPointS.Name = "HPointS"
        Me.HPointS.Size = New System.Drawing.Size(199, 22)
        Me.HPointS.Text = "表示ポイント"
        '
        '_PSZ_0
        '
        Me._PSZ_0.Checked = True
        Me._PSZ_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PSZ.SetIndex(Me._PSZ_0, CType(0, Short))
        Me._PSZ_0.Name = "_PSZ_0"
        Me._PSZ_0.Size = New System.Drawing.Size(86, 22)
        Me._PSZ_0.Text = "10"
        '
        '_PSZ_1
        '
        Me.PSZ.SetIndex(Me._PSZ_1, CType(1, Short))
        Me._PSZ_1.Name = "_PSZ_1"
        Me._PSZ_1.Size = New System.Drawing.Size(86, 22)
        Me._PSZ_1.Text = "8"
        '
        '_PSZ_2
        '
        Me.PSZ.SetIndex(Me._PSZ_2, CType(2, Short))
        Me._PSZ_2.Name = "_PSZ_2"
        Me._PSZ_2.Size = New System.Drawing.Size(86, 22)
        Me._PSZ_2.Text = "6"
        '
        '_PSZ_3
        '
        Me.PSZ.SetIndex(Me._PSZ_3, CType(3, Short))
        Me._PSZ_3.Name = "_PSZ_3"
        Me._PSZ_3.Size = New System.Drawing.Size(86, 22)
        Me._PSZ_3.Text = "4"
        '
        '_PSZ_4
        '
        Me.PSZ.SetIndex(Me._PSZ_4, CType(4, Short))
        Me._PSZ_4.Name = "_PSZ_4"
        Me._PSZ_4.Size = New System.Drawing.Size(86, 22)
        Me._PSZ_4.Text = "2"
        '
        '任意文字表示ToolStripMenuItem
        '
        Me.任意文字表示ToolStripMenuItem.Name = "任意文字表示ToolStripMenuItem"
        Me.任意文字表示ToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.任意文字表示ToolStripMenuItem.Text = "任意文字表示"
        '
        'Poto
        '
        Me.Poto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.フォトURL保尊ToolStripMenuItem})
        Me.Poto.Name = "Poto"
        Me.Poto.Size = New System.Drawing.Size(146, 22)
        Me.Poto.Text = "フォトURL"
        '
        'フォトURL保尊ToolStripMenuItem
        '
        Me.フォトURL保尊ToolStripMenuItem.Name = "フォトURL保尊ToolStripMenuItem"
        Me.フォトURL保尊ToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.フォトURL保尊ToolStripMenuItem.Text = "フォトURL保尊"
        Me.フォトURL保尊ToolStripMenuItem.Visible = False
        '
        'FusenMe
        '
        Me.FusenMe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FusenLB})
        Me.FusenMe.Name = "FusenMe"
        Me.FusenMe.Size = New System.Drawing.Size(146, 22)
        Me.FusenMe.Text = "付箋表示"
        '
        'FusenLB
        '
        Me.FusenLB.Checked = True
        Me.FusenLB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FusenLB.Name = "FusenLB"
        Me.FusenLB.Size = New System.Drawing.Size(126, 22)
        Me.FusenLB.Text = "ラベル表示"
        '
        '設備画像
        '
        Me.設備画像.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.画像登録360, Me.画像登録GPS, Me.表示年ToolStripMenuItem})
        Me.設備画像.Name = "設備画像"
        Me.設備画像.Size = New System.Drawing.Size(146, 22)
        Me.設備画像.Text = "設備画像"
        '
        '画像登録360
        '
        Me.画像登録360.Enabled = False
        Me.画像登録360.Name = "画像登録360"
        Me.画像登録360.Size = New System.Drawing.Size(179, 22)
        Me.画像登録360.Text = "360カメラ画像登録"
        '
        '画像登録GPS
        '
        Me.画像登録GPS.Enabled = False
        Me.画像登録GPS.Name = "画像登録GPS"
        Me.画像登録GPS.Size = New System.Drawing.Size(179, 22)
        Me.画像登録GPS.Text = "GPS情報付画像登録"
        '
        '表示年ToolStripMenuItem
        '
        Me.表示年ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._All_0, Me._All_1, Me._All_2, Me._All_3, Me._All_4, Me._All_5})
        Me.表示年ToolStripMenuItem.Enabled = False
        Me.表示年ToolStripMenuItem.Name = "表示年ToolStripMenuItem"
        Me.表示年ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.表示年ToolStripMenuItem.Text = "表示年"
        '
        '_All_0
        '
        Me._All_0.Checked = True
        Me._All_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.All.SetIndex(Me._All_0, CType(0, Short))
        Me._All_0.Name = "_All_0"
        Me._All_0.Size = New System.Drawing.Size(88, 22)
        Me._All_0.Text = "All"
        '
        '_All_1
        '
        Me.All.SetIndex(Me._All_1, CType(1, Short))
        Me._All_1.Name = "_All_1"
        Me._All_1.Size = New System.Drawing.Size(88, 22)
        Me._All_1.Text = "+0"
        '
        '_All_2
        '
        Me.All.SetIndex(Me._All_2, CType(2, Short))
        Me._All_2.Name = "_All_2"
        Me._All_2.Size = New System.Drawing.Size(88, 22)
        Me._All_2.Text = "-1"
        '
        '_All_3
        '
        Me.All.SetIndex(Me._All_3, CType(3, Short))
        Me._All_3.Name = "_All_3"
        Me._All_3.Size = New System.Drawing.Size(88, 22)
        Me._All_3.Text = "-2"
        '
        '_All_4
        '
        Me.All.SetIndex(Me._All_4, CType(4, Short))
        Me._All_4.Name = "_All_4"
        Me._All_4.Size = New System.Drawing.Size(88, 22)
        Me._All_4.Text = "-3"
        '
        '_All_5
        '
        Me.All.SetIndex(Me._All_5, CType(5, Short))
        Me._All_5.Name = "_All_5"
        Me._All_5.Size = New System.Drawing.Size(88, 22)
        Me._All_5.Text = "-4"
        '
        'Rai
        '
        Me.Rai.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Map, Me.MapB, Me.MeLin, Me.TMeshi, Me.共同接地管理円, Me.UALF_Men, Me.NGR, Me.AutG, Me.NHg, Me.C_Rai, Me.NoRai, Me.RaiM, Me.座標変換ToolStripMenuItem, Me.地図マルチダウンロード, Me.地図更新ToolStripMenuItem, Me.地番Shape読込ToolStripMenuItem, Me.デジタル地番図一覧ToolStripMenuItem, Me.国有林MAP一覧ToolStripMenuItem, Me.民有林林班図一覧ToolStripMenuItem, Me.道有林林班図一覧ToolStripMenuItem, Me.マップ表示位置微調整ToolStripMenuItem})
        Me.Rai.Name = "Rai"
        Me.Rai.Size = New System.Drawing.Size(85, 20)
        Me.Rai.Text = "雷・地図表示"
        '
        'Map
        '
        Me.Map.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._G3D_2, Me._G3D_4, Me._G3D_5, Me._G3D_6, Me._G3D_7, Me._G3D_29, Me._G3D_30, Me._G3D_8, Me._G3D_9, Me._G3D_10, Me._G3D_11, Me._G3D_12, Me._G3D_20, Me._G3D_21, Me._G3D_14, Me._G3D_15, Me._G3D_16, Me._G3D_17, Me._G3D_18, Me._G3D_19, Me._G3D_22, Me._G3D_23, Me._G3D_24, Me._G3D_25, Me._G3D_26, Me._G3D_27, Me._G3D_28, Me._G3D_13, Me.重ね合わせ, Me.地番図, Me.DroMap, Me.ToolStripMenuItem4, Me.太平洋沿岸の津波浸水想定ToolStripMenuItem, Me.D_Spot, Me._G3D_99, Me.地番図ダウンロードToolStripMenuItem, Me.Haza_10})
        Me.Map.Name = "Map"
        Me.Map.Size = New System.Drawing.Size(208, 22)
        Me.Map.Text = "地図表示"
        '
        '_G3D_2
        '
        Me.G3D.SetIndex(Me._G3D_2, CType(2, Short))
        Me._G3D_2.Name = "_G3D_2"
        Me._G3D_2.Size = New System.Drawing.Size(242, 22)
        Me._G3D_2.Text = "地図なし"
        '
        '_G3D_4
        '
        Me._G3D_4.Enabled = False
        Me.G3D.SetIndex(Me._G3D_4, CType(4, Short))
        Me._G3D_4.Name = "_G3D_4"
        Me._G3D_4.Size = New System.Drawing.Size(242, 22)
        Me._G3D_4.Text = "Google地図"
        '
        '_G3D_5
        '
        Me._G3D_5.Enabled = False
        Me.G3D.SetIndex(Me._G3D_5, CType(5, Short))
        Me._G3D_5.Name = "_G3D_5"
        Me._G3D_5.Size = New System.Drawing.Size(242, 22)
        Me._G3D_5.Text = "Google写真"
        '
        '_G3D_6
        '
        Me._G3D_6.Enabled = False
        Me.G3D.SetIndex(Me._G3D_6, CType(6, Short))
        Me._G3D_6.Name = "_G3D_6"
        Me._G3D_6.Size = New System.Drawing.Size(242, 22)
        Me._G3D_6.Text = "Google写真+道"
        '
        '_G3D_7
        '
        Me._G3D_7.Enabled = False
    End Sub

End Class
