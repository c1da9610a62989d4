<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class RaiSVForm
#Region "Windows フォーム デザイナでの生成コード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents Check3 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_12 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_11 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_10 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_9 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_8 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_7 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_6 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_5 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_4 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_3 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_2 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_1 As System.Windows.Forms.CheckBox
	Public WithEvents _Check2_0 As System.Windows.Forms.CheckBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents _Command1_2 As System.Windows.Forms.Button
	Public WithEvents _Command1_1 As System.Windows.Forms.Button
	Public WithEvents _Command1_0 As System.Windows.Forms.Button
	Public WithEvents _Text1_0 As System.Windows.Forms.TextBox
	Public WithEvents _Text1_1 As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です
	'修正するには、Windows フォーム デザイナを使用してください。
	'コード エディタを使って修正しないでください。
	Public WithEvents Check2 As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents Command1 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Text1 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RaiSVForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me._Check2_12 = New System.Windows.Forms.CheckBox()
        Me._Check2_11 = New System.Windows.Forms.CheckBox()
        Me._Check2_10 = New System.Windows.Forms.CheckBox()
        Me._Check2_9 = New System.Windows.Forms.CheckBox()
        Me._Check2_8 = New System.Windows.Forms.CheckBox()
        Me._Check2_7 = New System.Windows.Forms.CheckBox()
        Me._Check2_6 = New System.Windows.Forms.CheckBox()
        Me._Check2_5 = New System.Windows.Forms.CheckBox()
        Me._Check2_4 = New System.Windows.Forms.CheckBox()
        Me._Check2_3 = New System.Windows.Forms.CheckBox()
        Me._Check2_2 = New System.Windows.Forms.CheckBox()
        Me._Check2_1 = New System.Windows.Forms.CheckBox()
        Me._Check2_0 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me._Command1_2 = New System.Windows.Forms.Button()
        Me._Command1_1 = New System.Windows.Forms.Button()
        Me._Command1_0 = New System.Windows.Forms.Button()
        Me._Text1_0 = New System.Windows.Forms.TextBox()
        Me._Text1_1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.Check2 = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.Command1 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Text1 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        CType(Me.Check2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Command1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Text1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Checked = True
        Me.Check3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(8, 68)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(201, 16)
        Me.Check3.TabIndex = 24
        Me.Check3.Text = "新雷データフォーマット(2012/9～)"
        Me.Check3.UseVisualStyleBackColor = False
        '
        '_Check2_12
        '
        Me._Check2_12.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_12, CType(12, Short))
        Me._Check2_12.Location = New System.Drawing.Point(236, 142)
        Me._Check2_12.Name = "_Check2_12"
        Me._Check2_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_12.Size = New System.Drawing.Size(45, 17)
        Me._Check2_12.TabIndex = 23
        Me._Check2_12.Text = "12月"
        Me._Check2_12.UseVisualStyleBackColor = False
        '
        '_Check2_11
        '
        Me._Check2_11.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_11, CType(11, Short))
        Me._Check2_11.Location = New System.Drawing.Point(188, 142)
        Me._Check2_11.Name = "_Check2_11"
        Me._Check2_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_11.Size = New System.Drawing.Size(45, 17)
        Me._Check2_11.TabIndex = 22
        Me._Check2_11.Text = "11月"
        Me._Check2_11.UseVisualStyleBackColor = False
        '
        '_Check2_10
        '
        Me._Check2_10.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_10, CType(10, Short))
        Me._Check2_10.Location = New System.Drawing.Point(142, 142)
        Me._Check2_10.Name = "_Check2_10"
        Me._Check2_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_10.Size = New System.Drawing.Size(45, 17)
        Me._Check2_10.TabIndex = 21
        Me._Check2_10.Text = "10月"
        Me._Check2_10.UseVisualStyleBackColor = False
        '
        '_Check2_9
        '
        Me._Check2_9.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_9, CType(9, Short))
        Me._Check2_9.Location = New System.Drawing.Point(94, 142)
        Me._Check2_9.Name = "_Check2_9"
        Me._Check2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_9.Size = New System.Drawing.Size(45, 17)
        Me._Check2_9.TabIndex = 20
        Me._Check2_9.Text = "９月"
        Me._Check2_9.UseVisualStyleBackColor = False
        '
        '_Check2_8
        '
        Me._Check2_8.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_8, CType(8, Short))
        Me._Check2_8.Location = New System.Drawing.Point(48, 142)
        Me._Check2_8.Name = "_Check2_8"
        Me._Check2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_8.Size = New System.Drawing.Size(45, 17)
        Me._Check2_8.TabIndex = 19
        Me._Check2_8.Text = "８月"
        Me._Check2_8.UseVisualStyleBackColor = False
        '
        '_Check2_7
        '
        Me._Check2_7.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_7, CType(7, Short))
        Me._Check2_7.Location = New System.Drawing.Point(0, 142)
        Me._Check2_7.Name = "_Check2_7"
        Me._Check2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_7.Size = New System.Drawing.Size(45, 17)
        Me._Check2_7.TabIndex = 18
        Me._Check2_7.Text = "７月"
        Me._Check2_7.UseVisualStyleBackColor = False
        '
        '_Check2_6
        '
        Me._Check2_6.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_6, CType(6, Short))
        Me._Check2_6.Location = New System.Drawing.Point(236, 122)
        Me._Check2_6.Name = "_Check2_6"
        Me._Check2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_6.Size = New System.Drawing.Size(45, 17)
        Me._Check2_6.TabIndex = 17
        Me._Check2_6.Text = "６月"
        Me._Check2_6.UseVisualStyleBackColor = False
        '
        '_Check2_5
        '
        Me._Check2_5.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_5, CType(5, Short))
        Me._Check2_5.Location = New System.Drawing.Point(188, 122)
        Me._Check2_5.Name = "_Check2_5"
        Me._Check2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_5.Size = New System.Drawing.Size(45, 17)
        Me._Check2_5.TabIndex = 16
        Me._Check2_5.Text = "５月"
        Me._Check2_5.UseVisualStyleBackColor = False
        '
        '_Check2_4
        '
        Me._Check2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_4, CType(4, Short))
        Me._Check2_4.Location = New System.Drawing.Point(142, 122)
        Me._Check2_4.Name = "_Check2_4"
        Me._Check2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_4.Size = New System.Drawing.Size(45, 17)
        Me._Check2_4.TabIndex = 15
        Me._Check2_4.Text = "４月"
        Me._Check2_4.UseVisualStyleBackColor = False
        '
        '_Check2_3
        '
        Me._Check2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_3, CType(3, Short))
        Me._Check2_3.Location = New System.Drawing.Point(94, 122)
        Me._Check2_3.Name = "_Check2_3"
        Me._Check2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_3.Size = New System.Drawing.Size(45, 17)
        Me._Check2_3.TabIndex = 14
        Me._Check2_3.Text = "３月"
        Me._Check2_3.UseVisualStyleBackColor = False
        '
        '_Check2_2
        '
        Me._Check2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_2, CType(2, Short))
        Me._Check2_2.Location = New System.Drawing.Point(48, 122)
        Me._Check2_2.Name = "_Check2_2"
        Me._Check2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_2.Size = New System.Drawing.Size(45, 17)
        Me._Check2_2.TabIndex = 13
        Me._Check2_2.Text = "２月"
        Me._Check2_2.UseVisualStyleBackColor = False
        '
        '_Check2_1
        '
        Me._Check2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_1, CType(1, Short))
        Me._Check2_1.Location = New System.Drawing.Point(0, 122)
        Me._Check2_1.Name = "_Check2_1"
        Me._Check2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_1.Size = New System.Drawing.Size(45, 17)
        Me._Check2_1.TabIndex = 12
        Me._Check2_1.Text = "１月"
        Me._Check2_1.UseVisualStyleBackColor = False
        '
        '_Check2_0
        '
        Me._Check2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Check2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.SetIndex(Me._Check2_0, CType(0, Short))
        Me._Check2_0.Location = New System.Drawing.Point(208, 48)
        Me._Check2_0.Name = "_Check2_0"
        Me._Check2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check2_0.Size = New System.Drawing.Size(69, 17)
        Me._Check2_0.TabIndex = 11
        Me._Check2_0.Text = "月指定"
        Me._Check2_0.UseVisualStyleBackColor = False
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(8, 48)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(201, 16)
        Me.Check1.TabIndex = 9
        Me.Check1.Text = "落雷密度メッシュデータとして変換"
        Me.Check1.UseVisualStyleBackColor = False
        '
        '_Command1_2
        '
        Me._Command1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.SetIndex(Me._Command1_2, CType(2, Short))
        Me._Command1_2.Location = New System.Drawing.Point(196, 87)
        Me._Command1_2.Name = "_Command1_2"
        Me._Command1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_2.Size = New System.Drawing.Size(81, 31)
        Me._Command1_2.TabIndex = 6
        Me._Command1_2.Text = "キャンセル"
        Me._Command1_2.UseVisualStyleBackColor = False
        '
        '_Command1_1
        '
        Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.SetIndex(Me._Command1_1, CType(1, Short))
        Me._Command1_1.Location = New System.Drawing.Point(102, 87)
        Me._Command1_1.Name = "_Command1_1"
        Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_1.Size = New System.Drawing.Size(89, 31)
        Me._Command1_1.TabIndex = 5
        Me._Command1_1.Text = "追加読み込み"
        Me._Command1_1.UseVisualStyleBackColor = False
        '
        '_Command1_0
        '
        Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.SetIndex(Me._Command1_0, CType(0, Short))
        Me._Command1_0.Location = New System.Drawing.Point(4, 87)
        Me._Command1_0.Name = "_Command1_0"
        Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_0.Size = New System.Drawing.Size(93, 31)
        Me._Command1_0.TabIndex = 4
        Me._Command1_0.Text = "新規読み込み"
        Me._Command1_0.UseVisualStyleBackColor = False
        '
        '_Text1_0
        '
        Me._Text1_0.AcceptsReturn = True
        Me._Text1_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.SetIndex(Me._Text1_0, CType(0, Short))
        Me._Text1_0.Location = New System.Drawing.Point(6, 20)
        Me._Text1_0.MaxLength = 0
        Me._Text1_0.Name = "_Text1_0"
        Me._Text1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_0.Size = New System.Drawing.Size(107, 22)
        Me._Text1_0.TabIndex = 1
        Me._Text1_0.Text = "2000/01/01"
        Me._Text1_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text1_1
        '
        Me._Text1_1.AcceptsReturn = True
        Me._Text1_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Text1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.SetIndex(Me._Text1_1, CType(1, Short))
        Me._Text1_1.Location = New System.Drawing.Point(148, 20)
        Me._Text1_1.MaxLength = 0
        Me._Text1_1.Name = "_Text1_1"
        Me._Text1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_1.Size = New System.Drawing.Size(115, 22)
        Me._Text1_1.TabIndex = 3
        Me._Text1_1.Text = "2000/01/01"
        Me._Text1_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(106, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(0, 12)
        Me.Label4.TabIndex = 10
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(248, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "件"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Location = New System.Drawing.Point(182, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(63, 14)
        Me.Label2.TabIndex = 7
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(124, 24)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(22, 15)
        Me._Label1_1.TabIndex = 2
        Me._Label1_1.Text = "～"
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(8, 4)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(97, 15)
        Me._Label1_0.TabIndex = 0
        Me._Label1_0.Text = "読み込み期間"
        '
        'RaiSVForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(281, 121)
        Me.Controls.Add(Me.Check3)
        Me.Controls.Add(Me._Check2_12)
        Me.Controls.Add(Me._Check2_11)
        Me.Controls.Add(Me._Check2_10)
        Me.Controls.Add(Me._Check2_9)
        Me.Controls.Add(Me._Check2_8)
        Me.Controls.Add(Me._Check2_7)
        Me.Controls.Add(Me._Check2_6)
        Me.Controls.Add(Me._Check2_5)
        Me.Controls.Add(Me._Check2_4)
        Me.Controls.Add(Me._Check2_3)
        Me.Controls.Add(Me._Check2_2)
        Me.Controls.Add(Me._Check2_1)
        Me.Controls.Add(Me._Check2_0)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me._Command1_2)
        Me.Controls.Add(Me._Command1_1)
        Me.Controls.Add(Me._Command1_0)
        Me.Controls.Add(Me._Text1_0)
        Me.Controls.Add(Me._Text1_1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RaiSVForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "雷サーバーから過去雷直接読み込み"
        CType(Me.Check2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Command1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Text1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
