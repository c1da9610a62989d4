<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は、コンポーネント一覧をクリーンアップするために Dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CSVout As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Excel As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents BaiOut As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _EaiLood_0 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _EaiLood_1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _FrnkLood_0 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _FrnkLood_1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents En As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Fil As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Map As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Hg As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents URLSet As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MMap As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MSet As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Manual As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Help As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents dm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents SVname As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.Panel
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label3_1 As System.Windows.Forms.Label
	Public WithEvents _Label3_0 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents EaiLood As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
	Public WithEvents FrnkLood As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
	Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.Fil = New System.Windows.Forms.ToolStripMenuItem
		Me.CSVout = New System.Windows.Forms.ToolStripMenuItem
		Me.Excel = New System.Windows.Forms.ToolStripMenuItem
		Me.BaiOut = New System.Windows.Forms.ToolStripMenuItem
		Me._EaiLood_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._EaiLood_1 = New System.Windows.Forms.ToolStripMenuItem
		Me._FrnkLood_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._FrnkLood_1 = New System.Windows.Forms.ToolStripMenuItem
		Me.En = New System.Windows.Forms.ToolStripMenuItem
		Me.Hg = New System.Windows.Forms.ToolStripMenuItem
		Me.Map = New System.Windows.Forms.ToolStripMenuItem
		Me.MSet = New System.Windows.Forms.ToolStripMenuItem
		Me.URLSet = New System.Windows.Forms.ToolStripMenuItem
		Me.MMap = New System.Windows.Forms.ToolStripMenuItem
		Me.Help = New System.Windows.Forms.ToolStripMenuItem
		Me.Manual = New System.Windows.Forms.ToolStripMenuItem
		Me.dm = New System.Windows.Forms.ToolStripMenuItem
		Me.SVname = New System.Windows.Forms.ToolStripMenuItem
		Me.Command4 = New System.Windows.Forms.Button
		Me.Timer1 = New System.Windows.Forms.Timer(components)
		Me.Frame1 = New System.Windows.Forms.Panel
		Me.Label1 = New System.Windows.Forms.Label
		Me.Combo1 = New System.Windows.Forms.ComboBox
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Command3 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me._Label2_2 = New System.Windows.Forms.Label
		Me._Label2_1 = New System.Windows.Forms.Label
		Me._Label3_1 = New System.Windows.Forms.Label
		Me._Label3_0 = New System.Windows.Forms.Label
		Me._Label2_0 = New System.Windows.Forms.Label
		Me.EaiLood = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me.FrnkLood = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.DGV = New System.Windows.Forms.DataGridView
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.MainMenu1.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.EaiLood, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.FrnkLood, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Fil, Me.Hg, Me.MSet, Me.Help, Me.dm, Me.SVname})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(853, 24)
		Me.MainMenu1.TabIndex = 16
		'
		'Fil
		'
		Me.Fil.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CSVout, Me.Excel, Me.BaiOut, Me._EaiLood_0, Me._EaiLood_1, Me._FrnkLood_0, Me._FrnkLood_1, Me.En})
		Me.Fil.Name = "Fil"
		Me.Fil.Size = New System.Drawing.Size(53, 20)
		Me.Fil.Text = "ファイル"
		'
		'CSVout
		'
		Me.CSVout.Name = "CSVout"
		Me.CSVout.Size = New System.Drawing.Size(225, 22)
		Me.CSVout.Text = "CSVファイル出力"
		'
		'Excel
		'
		Me.Excel.Name = "Excel"
		Me.Excel.Size = New System.Drawing.Size(225, 22)
		Me.Excel.Text = "Excel用コピー"
		'
		'BaiOut
		'
		Me.BaiOut.Name = "BaiOut"
		Me.BaiOut.Size = New System.Drawing.Size(225, 22)
		Me.BaiOut.Text = "バイナリ出力"
		'
		'_EaiLood_0
		'
		Me.EaiLood.SetIndex(Me._EaiLood_0, CType(0, Short))
		Me._EaiLood_0.Name = "_EaiLood_0"
		Me._EaiLood_0.Size = New System.Drawing.Size(225, 22)
		Me._EaiLood_0.Text = "雷データの読み込み(新規)"
		Me._EaiLood_0.Visible = False
		'
		'_EaiLood_1
		'
		Me.EaiLood.SetIndex(Me._EaiLood_1, CType(1, Short))
		Me._EaiLood_1.Name = "_EaiLood_1"
		Me._EaiLood_1.Size = New System.Drawing.Size(225, 22)
		Me._EaiLood_1.Text = "雷データの読み込み(追記)"
		Me._EaiLood_1.Visible = False
		'
		'_FrnkLood_0
		'
		Me.FrnkLood.SetIndex(Me._FrnkLood_0, CType(0, Short))
		Me._FrnkLood_0.Name = "_FrnkLood_0"
		Me._FrnkLood_0.Size = New System.Drawing.Size(225, 22)
		Me._FrnkLood_0.Text = "ﾌﾗﾝｸﾘﾝJP雷DT読み込み(新規)"
		'
		'_FrnkLood_1
		'
		Me.FrnkLood.SetIndex(Me._FrnkLood_1, CType(1, Short))
		Me._FrnkLood_1.Name = "_FrnkLood_1"
		Me._FrnkLood_1.Size = New System.Drawing.Size(225, 22)
		Me._FrnkLood_1.Text = "ﾌﾗﾝｸﾘﾝJP雷DT読み込み(追記)"
		'
		'En
		'
		Me.En.Name = "En"
		Me.En.Size = New System.Drawing.Size(225, 22)
		Me.En.Text = "フォームを閉じる"
		'
		'Hg
		'
		Me.Hg.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Map})
		Me.Hg.Name = "Hg"
		Me.Hg.Size = New System.Drawing.Size(43, 20)
		Me.Hg.Text = "表示"
		'
		'Map
		'
		Me.Map.Name = "Map"
		Me.Map.Size = New System.Drawing.Size(124, 22)
		Me.Map.Text = "マップ表示"
		'
		'MSet
		'
		Me.MSet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.URLSet, Me.MMap})
		Me.MSet.Name = "MSet"
		Me.MSet.Size = New System.Drawing.Size(43, 20)
		Me.MSet.Text = "設定"
		'
		'URLSet
		'
		Me.URLSet.Name = "URLSet"
		Me.URLSet.Size = New System.Drawing.Size(177, 22)
		Me.URLSet.Text = "プロキシ・URLの設定"
		'
		'MMap
		'
		Me.MMap.Name = "MMap"
		Me.MMap.Size = New System.Drawing.Size(177, 22)
		Me.MMap.Text = "地図情報のみの使用"
		'
		'Help
		'
		Me.Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Manual})
		Me.Help.Name = "Help"
		Me.Help.Size = New System.Drawing.Size(48, 20)
		Me.Help.Text = "ヘルプ"
		'
		'Manual
		'
		Me.Manual.Name = "Manual"
		Me.Manual.Size = New System.Drawing.Size(148, 22)
		Me.Manual.Text = "説明書のページ"
		'
		'dm
		'
		Me.dm.Name = "dm"
		Me.dm.Size = New System.Drawing.Size(76, 20)
		Me.dm.Text = "　　　SV="
		'
		'SVname
		'
		Me.SVname.Name = "SVname"
		Me.SVname.Size = New System.Drawing.Size(12, 20)
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.Enabled = False
		Me.Command4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(652, 60)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(109, 21)
		Me.Command4.TabIndex = 14
		Me.Command4.Text = "選択雷地図表示"
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Timer1
		'
		Me.Timer1.Interval = 200
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(336, 24)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(508, 25)
		Me.Frame1.TabIndex = 10
		Me.Frame1.Text = "Frame1"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Label1.Location = New System.Drawing.Point(3, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(521, 12)
		Me.Label1.TabIndex = 11
		Me.Label1.Text = "雲間放電のデータはNo.が青色で表示されます。雷箇所をクリックすると誤差範囲を楕円で表示します。"
		'
		'Combo1
		'
		Me.Combo1.BackColor = System.Drawing.SystemColors.Window
		Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo1.Location = New System.Drawing.Point(545, 60)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo1.Size = New System.Drawing.Size(101, 20)
		Me.Combo1.TabIndex = 8
		'
		'Check1
		'
		Me.Check1.BackColor = System.Drawing.SystemColors.Control
		Me.Check1.Checked = True
		Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
		Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check1.Location = New System.Drawing.Point(400, 60)
		Me.Check1.Name = "Check1"
		Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check1.Size = New System.Drawing.Size(77, 17)
		Me.Check1.TabIndex = 7
		Me.Check1.Text = "エリア選択"
		Me.Check1.UseVisualStyleBackColor = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.SystemColors.Control
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(249, 32)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(81, 29)
		Me.Command3.TabIndex = 6
		Me.Command3.Text = "閉じる"
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(140, 32)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(101, 29)
		Me.Command2.TabIndex = 5
		Me.Command2.Text = "マップ表示"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(16, 32)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(117, 29)
		Me.Command1.TabIndex = 0
		Me.Command1.Text = "最新雷情報取得"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'_Label2_2
		'
		Me._Label2_2.AutoSize = True
		Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.SetIndex(Me._Label2_2, CType(2, Short))
		Me._Label2_2.Location = New System.Drawing.Point(480, 64)
		Me._Label2_2.Name = "_Label2_2"
		Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_2.Size = New System.Drawing.Size(59, 12)
		Me._Label2_2.TabIndex = 9
		Me._Label2_2.Text = "時間選択："
		'
		'_Label2_1
		'
		Me._Label2_1.AutoSize = True
		Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.SetIndex(Me._Label2_1, CType(1, Short))
		Me._Label2_1.Location = New System.Drawing.Point(180, 68)
		Me._Label2_1.Name = "_Label2_1"
		Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_1.Size = New System.Drawing.Size(92, 12)
		Me._Label2_1.TabIndex = 4
		Me._Label2_1.Text = "データ更新日時："
		'
		'_Label3_1
		'
		Me._Label3_1.AutoSize = True
		Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.SetIndex(Me._Label3_1, CType(1, Short))
		Me._Label3_1.Location = New System.Drawing.Point(272, 68)
		Me._Label3_1.Name = "_Label3_1"
		Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_1.Size = New System.Drawing.Size(0, 12)
		Me._Label3_1.TabIndex = 3
		'
		'_Label3_0
		'
		Me._Label3_0.AutoSize = True
		Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.SetIndex(Me._Label3_0, CType(0, Short))
		Me._Label3_0.Location = New System.Drawing.Point(124, 68)
		Me._Label3_0.Name = "_Label3_0"
		Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_0.Size = New System.Drawing.Size(0, 12)
		Me._Label3_0.TabIndex = 2
		'
		'_Label2_0
		'
		Me._Label2_0.AutoSize = True
		Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.SetIndex(Me._Label2_0, CType(0, Short))
		Me._Label2_0.Location = New System.Drawing.Point(4, 68)
		Me._Label2_0.Name = "_Label2_0"
		Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_0.Size = New System.Drawing.Size(125, 12)
		Me._Label2_0.TabIndex = 1
		Me._Label2_0.Text = "12時間以内の落雷数："
		'
		'DGV
		'
		Me.DGV.AllowUserToAddRows = False
		Me.DGV.AllowUserToDeleteRows = False
		Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column18, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column16, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column13, Me.Column14, Me.Column15, Me.Column17})
		Me.DGV.Location = New System.Drawing.Point(6, 86)
		Me.DGV.Name = "DGV"
		Me.DGV.ReadOnly = True
		Me.DGV.RowHeadersWidth = 20
		Me.DGV.RowTemplate.Height = 19
		Me.DGV.RowTemplate.ReadOnly = True
		Me.DGV.Size = New System.Drawing.Size(838, 467)
		Me.DGV.TabIndex = 35
		'
		'Column1
		'
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
		Me.Column1.HeaderText = "No."
		Me.Column1.Name = "Column1"
		Me.Column1.ReadOnly = True
		Me.Column1.Width = 30
		'
		'Column2
		'
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		Me.Column2.DefaultCellStyle = DataGridViewCellStyle2
		Me.Column2.HeaderText = "落雷日"
		Me.Column2.Name = "Column2"
		Me.Column2.ReadOnly = True
		Me.Column2.Width = 80
		'
		'Column3
		'
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		Me.Column3.DefaultCellStyle = DataGridViewCellStyle3
		Me.Column3.HeaderText = "時分"
		Me.Column3.Name = "Column3"
		Me.Column3.ReadOnly = True
		Me.Column3.Width = 60
		'
		'Column18
		'
		DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column18.DefaultCellStyle = DataGridViewCellStyle4
		Me.Column18.HeaderText = "nS"
		Me.Column18.Name = "Column18"
		Me.Column18.ReadOnly = True
		Me.Column18.Width = 80
		'
		'Column4
		'
		DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column4.DefaultCellStyle = DataGridViewCellStyle5
		Me.Column4.HeaderText = "緯度"
		Me.Column4.Name = "Column4"
		Me.Column4.ReadOnly = True
		Me.Column4.Width = 60
		'
		'Column5
		'
		DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column5.DefaultCellStyle = DataGridViewCellStyle6
		Me.Column5.HeaderText = "経度"
		Me.Column5.Name = "Column5"
		Me.Column5.ReadOnly = True
		Me.Column5.Width = 60
		'
		'Column6
		'
		DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Column6.DefaultCellStyle = DataGridViewCellStyle7
		Me.Column6.HeaderText = "画区図"
		Me.Column6.Name = "Column6"
		Me.Column6.ReadOnly = True
		Me.Column6.Width = 60
		'
		'Column7
		'
		DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		Me.Column7.DefaultCellStyle = DataGridViewCellStyle8
		Me.Column7.HeaderText = "番の号"
		Me.Column7.Name = "Column7"
		Me.Column7.ReadOnly = True
		Me.Column7.Width = 60
		'
		'Column8
		'
		DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column8.DefaultCellStyle = DataGridViewCellStyle9
		Me.Column8.HeaderText = "(KA)"
		Me.Column8.Name = "Column8"
		Me.Column8.ReadOnly = True
		Me.Column8.Width = 30
		'
		'Column16
		'
		DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column16.DefaultCellStyle = DataGridViewCellStyle10
		Me.Column16.HeaderText = "(mQ)"
		Me.Column16.Name = "Column16"
		Me.Column16.ReadOnly = True
		Me.Column16.Width = 30
		'
		'Column9
		'
		DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column9.DefaultCellStyle = DataGridViewCellStyle11
		Me.Column9.HeaderText = "SEN数"
		Me.Column9.Name = "Column9"
		Me.Column9.ReadOnly = True
		Me.Column9.Width = 30
		'
		'Column10
		'
		DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column10.DefaultCellStyle = DataGridViewCellStyle12
		Me.Column10.HeaderText = "誤差角"
		Me.Column10.Name = "Column10"
		Me.Column10.ReadOnly = True
		Me.Column10.Width = 40
		'
		'Column11
		'
		DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column11.DefaultCellStyle = DataGridViewCellStyle13
		Me.Column11.HeaderText = "誤差長"
		Me.Column11.Name = "Column11"
		Me.Column11.ReadOnly = True
		Me.Column11.Width = 40
		'
		'Column12
		'
		DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column12.DefaultCellStyle = DataGridViewCellStyle14
		Me.Column12.HeaderText = "誤差短"
		Me.Column12.Name = "Column12"
		Me.Column12.ReadOnly = True
		Me.Column12.Width = 40
		'
		'Column13
		'
		DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column13.DefaultCellStyle = DataGridViewCellStyle15
		Me.Column13.HeaderText = "chi"
		Me.Column13.Name = "Column13"
		Me.Column13.ReadOnly = True
		Me.Column13.Width = 30
		'
		'Column14
		'
		DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column14.DefaultCellStyle = DataGridViewCellStyle16
		Me.Column14.HeaderText = "0-PuS"
		Me.Column14.Name = "Column14"
		Me.Column14.ReadOnly = True
		Me.Column14.Width = 30
		'
		'Column15
		'
		DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column15.DefaultCellStyle = DataGridViewCellStyle17
		Me.Column15.HeaderText = "P-0uS"
		Me.Column15.Name = "Column15"
		Me.Column15.ReadOnly = True
		Me.Column15.Width = 30
		'
		'Column17
		'
		DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Column17.DefaultCellStyle = DataGridViewCellStyle18
		Me.Column17.HeaderText = "雲地"
		Me.Column17.Name = "Column17"
		Me.Column17.ReadOnly = True
		Me.Column17.Width = 30
		'
		'Form1
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(853, 557)
		Me.ControlBox = False
		Me.Controls.Add(Me.DGV)
		Me.Controls.Add(Me.Command4)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Combo1)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me._Label2_2)
		Me.Controls.Add(Me._Label2_1)
		Me.Controls.Add(Me._Label3_1)
		Me.Controls.Add(Me._Label3_0)
		Me.Controls.Add(Me._Label2_0)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(33, 71)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Form1"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "最新落雷情報                                                                                   " & _
			" By T.Yamada"
		Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		CType(Me.EaiLood, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.FrnkLood, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents DGV As System.Windows.Forms.DataGridView
	Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region 
End Class
