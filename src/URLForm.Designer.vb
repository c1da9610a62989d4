<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class URLForm
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Check4 As System.Windows.Forms.CheckBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Check2 As System.Windows.Forms.CheckBox
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents Check3 As System.Windows.Forms.CheckBox
	Public WithEvents Text5 As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Text6 As System.Windows.Forms.TextBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Text7 As System.Windows.Forms.TextBox
	Public WithEvents LoSvCheck As System.Windows.Forms.CheckBox
	Public WithEvents LoSvPas As System.Windows.Forms.TextBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents TextBox1 As System.Windows.Forms.TextBox
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents _Option2_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents PNG_Check As System.Windows.Forms.CheckBox
	Public WithEvents 停電Check As System.Windows.Forms.CheckBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Option1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents Option2 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'   修正するには、Windows フォーム デザイナを使用してください。
	'   コード エディタを使わないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Check4 = New System.Windows.Forms.CheckBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Text3 = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Check2 = New System.Windows.Forms.CheckBox()
		Me.Text4 = New System.Windows.Forms.TextBox()
		Me.Check3 = New System.Windows.Forms.CheckBox()
		Me.Text5 = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Text6 = New System.Windows.Forms.TextBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Text7 = New System.Windows.Forms.TextBox()
		Me.LoSvCheck = New System.Windows.Forms.CheckBox()
		Me.LoSvPas = New System.Windows.Forms.TextBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.TextBox1 = New System.Windows.Forms.TextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Combo2 = New System.Windows.Forms.ComboBox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me._Option1_0 = New System.Windows.Forms.RadioButton()
		Me._Option1_1 = New System.Windows.Forms.RadioButton()
		Me._Option1_2 = New System.Windows.Forms.RadioButton()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me._Option2_0 = New System.Windows.Forms.RadioButton()
		Me._Option2_1 = New System.Windows.Forms.RadioButton()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.PNG_Check = New System.Windows.Forms.CheckBox()
		Me.停電Check = New System.Windows.Forms.CheckBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Option1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.Option2 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		CType(Me.Option1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Option2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 11)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(136, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "雷データファイル"
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(150, 8)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(350, 19)
		Me.Text1.TabIndex = 1
		'
		'Check4
		'
		Me.Check4.Location = New System.Drawing.Point(150, 30)
		Me.Check4.Name = "Check4"
		Me.Check4.Size = New System.Drawing.Size(350, 20)
		Me.Check4.TabIndex = 2
		Me.Check4.Text = "この雷データファイルを使用する"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(8, 59)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(136, 13)
		Me.Label3.TabIndex = 3
		Me.Label3.Text = "プロキシサーバー"
		'
		'Text3
		'
		Me.Text3.Location = New System.Drawing.Point(150, 56)
		Me.Text3.Name = "Text3"
		Me.Text3.Size = New System.Drawing.Size(350, 19)
		Me.Text3.TabIndex = 4
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 83)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(136, 13)
		Me.Label2.TabIndex = 5
		Me.Label2.Text = "VZps"
		'
		'Text2
		'
		Me.Text2.Location = New System.Drawing.Point(150, 80)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(350, 19)
		Me.Text2.TabIndex = 6
		'
		'Check2
		'
		Me.Check2.Location = New System.Drawing.Point(8, 104)
		Me.Check2.Name = "Check2"
		Me.Check2.Size = New System.Drawing.Size(140, 20)
		Me.Check2.TabIndex = 7
		Me.Check2.Text = "送電線データフォルダ"
		'
		'Text4
		'
		Me.Text4.Location = New System.Drawing.Point(150, 104)
		Me.Text4.Name = "Text4"
		Me.Text4.Size = New System.Drawing.Size(350, 19)
		Me.Text4.TabIndex = 8
		'
		'Check3
		'
		Me.Check3.Location = New System.Drawing.Point(8, 128)
		Me.Check3.Name = "Check3"
		Me.Check3.Size = New System.Drawing.Size(140, 20)
		Me.Check3.TabIndex = 9
		Me.Check3.Text = "配電データフォルダ"
		'
		'Text5
		'
		Me.Text5.Location = New System.Drawing.Point(150, 128)
		Me.Text5.Name = "Text5"
		Me.Text5.Size = New System.Drawing.Size(350, 19)
		Me.Text5.TabIndex = 10
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(8, 155)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(136, 13)
		Me.Label6.TabIndex = 11
		Me.Label6.Text = "出力ファイル"
		'
		'Text6
		'
		Me.Text6.Location = New System.Drawing.Point(150, 152)
		Me.Text6.Name = "Text6"
		Me.Text6.Size = New System.Drawing.Size(350, 19)
		Me.Text6.TabIndex = 12
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(8, 179)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(136, 13)
		Me.Label7.TabIndex = 13
		Me.Label7.Text = "保守データフォルダ"
		'
		'Text7
		'
		Me.Text7.Location = New System.Drawing.Point(150, 176)
		Me.Text7.Name = "Text7"
		Me.Text7.Size = New System.Drawing.Size(350, 19)
		Me.Text7.TabIndex = 14
		'
		'LoSvCheck
		'
		Me.LoSvCheck.Location = New System.Drawing.Point(8, 200)
		Me.LoSvCheck.Name = "LoSvCheck"
		Me.LoSvCheck.Size = New System.Drawing.Size(140, 20)
		Me.LoSvCheck.TabIndex = 15
		Me.LoSvCheck.Text = "ローカルサーバー"
		'
		'LoSvPas
		'
		Me.LoSvPas.Location = New System.Drawing.Point(150, 200)
		Me.LoSvPas.Name = "LoSvPas"
		Me.LoSvPas.Size = New System.Drawing.Size(350, 19)
		Me.LoSvPas.TabIndex = 16
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(8, 227)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(136, 13)
		Me.Label9.TabIndex = 17
		Me.Label9.Text = "国土地理院URL指定地図"
		'
		'TextBox1
		'
		Me.TextBox1.Location = New System.Drawing.Point(150, 224)
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(350, 19)
		Me.TextBox1.TabIndex = 18
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(8, 251)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(136, 13)
		Me.Label8.TabIndex = 19
		Me.Label8.Text = "支店"
		'
		'Combo2
		'
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.Items.AddRange(New Object() {"旭川・北見", "札幌・岩見沢・小樽", "釧路・帯広", "室蘭・苫小牧", "函館"})
		Me.Combo2.Location = New System.Drawing.Point(150, 248)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.Size = New System.Drawing.Size(180, 20)
		Me.Combo2.TabIndex = 20
		'
		'Frame1
		'
		Me.Frame1.Controls.Add(Me._Option1_0)
		Me.Frame1.Controls.Add(Me._Option1_1)
		Me.Frame1.Controls.Add(Me._Option1_2)
		Me.Frame1.Location = New System.Drawing.Point(8, 276)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(240, 92)
		Me.Frame1.TabIndex = 21
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "地図サーバー"
		'
		'_Option1_0
		'
		Me.Option1.SetIndex(Me._Option1_0, CType(0, Short))
		Me._Option1_0.Location = New System.Drawing.Point(8, 18)
		Me._Option1_0.Name = "_Option1_0"
		Me._Option1_0.Size = New System.Drawing.Size(224, 20)
		Me._Option1_0.TabIndex = 0
		Me._Option1_0.Text = "URL(旧縮尺)"
		'
		'_Option1_1
		'
		Me.Option1.SetIndex(Me._Option1_1, CType(1, Short))
		Me._Option1_1.Location = New System.Drawing.Point(8, 42)
		Me._Option1_1.Name = "_Option1_1"
		Me._Option1_1.Size = New System.Drawing.Size(224, 20)
		Me._Option1_1.TabIndex = 1
		Me._Option1_1.Text = "URL"
		'
		'_Option1_2
		'
		Me._Option1_2.Checked = True
		Me.Option1.SetIndex(Me._Option1_2, CType(2, Short))
		Me._Option1_2.Location = New System.Drawing.Point(8, 66)
		Me._Option1_2.Name = "_Option1_2"
		Me._Option1_2.Size = New System.Drawing.Size(224, 20)
		Me._Option1_2.TabIndex = 2
		Me._Option1_2.TabStop = True
		Me._Option1_2.Text = "ファイル受け渡し"
		'
		'Frame2
		'
		Me.Frame2.Controls.Add(Me._Option2_0)
		Me.Frame2.Controls.Add(Me._Option2_1)
		Me.Frame2.Location = New System.Drawing.Point(256, 276)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Size = New System.Drawing.Size(244, 92)
		Me.Frame2.TabIndex = 22
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "電柱No.末尾の最大値"
		'
		'_Option2_0
		'
		Me.Option2.SetIndex(Me._Option2_0, CType(0, Short))
		Me._Option2_0.Location = New System.Drawing.Point(8, 18)
		Me._Option2_0.Name = "_Option2_0"
		Me._Option2_0.Size = New System.Drawing.Size(228, 20)
		Me._Option2_0.TabIndex = 0
		Me._Option2_0.Text = "94"
		'
		'_Option2_1
		'
		Me._Option2_1.Checked = True
		Me.Option2.SetIndex(Me._Option2_1, CType(1, Short))
		Me._Option2_1.Location = New System.Drawing.Point(8, 42)
		Me._Option2_1.Name = "_Option2_1"
		Me._Option2_1.Size = New System.Drawing.Size(228, 20)
		Me._Option2_1.TabIndex = 1
		Me._Option2_1.TabStop = True
		Me._Option2_1.Text = "100"
		'
		'Check1
		'
		Me.Check1.Location = New System.Drawing.Point(8, 376)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(150, 20)
		Me.Check1.TabIndex = 23
		Me.Check1.Text = "地図情報のみの使用"
		'
		'PNG_Check
		'
		Me.PNG_Check.Location = New System.Drawing.Point(164, 376)
		Me.PNG_Check.Name = "PNG_Check"
		Me.PNG_Check.Size = New System.Drawing.Size(160, 20)
		Me.PNG_Check.TabIndex = 24
		Me.PNG_Check.Text = "地図をPNGで受け取る"
		'
		'停電Check
		'
		Me.停電Check.Location = New System.Drawing.Point(330, 376)
		Me.停電Check.Name = "停電Check"
		Me.停電Check.Size = New System.Drawing.Size(170, 20)
		Me.停電Check.TabIndex = 25
		Me.停電Check.Text = "停電情報の更新を許可"
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(330, 404)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(81, 23)
		Me.Command1.TabIndex = 26
		Me.Command1.Text = "OK"
		'
		'Command2
		'
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(419, 404)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(81, 23)
		Me.Command2.TabIndex = 27
		Me.Command2.Text = "キャンセル"
		'
		'URLForm
		'
		Me.AcceptButton = Me.Command1
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(510, 436)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Check4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Text3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Check2)
		Me.Controls.Add(Me.Text4)
		Me.Controls.Add(Me.Check3)
		Me.Controls.Add(Me.Text5)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Text6)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Text7)
		Me.Controls.Add(Me.LoSvCheck)
		Me.Controls.Add(Me.LoSvPas)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Combo2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.PNG_Check)
		Me.Controls.Add(Me.停電Check)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "URLForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "プロキシ・URLの設定"
		Me.Frame1.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		CType(Me.Option1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Option2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
