<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		AddHandler Command2.Click, AddressOf Command2_Click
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents _Command2_4 As System.Windows.Forms.Button
	Public WithEvents _Command2_3 As System.Windows.Forms.Button
	Public WithEvents _Command2_2 As System.Windows.Forms.Button
	Public WithEvents _Command2_1 As System.Windows.Forms.Button
	Public WithEvents _Command2_0 As System.Windows.Forms.Button
	Public WithEvents Command1N As System.Windows.Forms.Button
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Command2 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'   修正するには、Windows フォーム デザイナを使用してください。
	'   コード エディタを使わないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form6))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.VScroll1 = New System.Windows.Forms.VScrollBar()
		Me.Command3 = New System.Windows.Forms.Button()
		Me._Command2_4 = New System.Windows.Forms.Button()
		Me._Command2_3 = New System.Windows.Forms.Button()
		Me._Command2_2 = New System.Windows.Forms.Button()
		Me._Command2_1 = New System.Windows.Forms.Button()
		Me._Command2_0 = New System.Windows.Forms.Button()
		Me.Command1N = New System.Windows.Forms.Button()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Command2 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.Button1 = New System.Windows.Forms.Button()
		CType(Me.Command2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Text2
		'
		Me.Text2.AcceptsReturn = True
		Me.Text2.BackColor = System.Drawing.SystemColors.Window
		Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text2.Location = New System.Drawing.Point(12, 254)
		Me.Text2.MaxLength = 0
		Me.Text2.Multiline = True
		Me.Text2.Name = "Text2"
		Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text2.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.Text2.Size = New System.Drawing.Size(361, 287)
		Me.Text2.TabIndex = 11
		Me.Text2.Text = "Text2"
		Me.Text2.WordWrap = False
		'
		'VScroll1
		'
		Me.VScroll1.Cursor = System.Windows.Forms.Cursors.Default
		Me.VScroll1.LargeChange = 5
		Me.VScroll1.Location = New System.Drawing.Point(360, 64)
		Me.VScroll1.Maximum = 14
		Me.VScroll1.Name = "VScroll1"
		Me.VScroll1.Size = New System.Drawing.Size(17, 153)
		Me.VScroll1.TabIndex = 10
		Me.VScroll1.TabStop = True
		Me.VScroll1.Visible = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.SystemColors.Control
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(140, 216)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(81, 23)
		Me.Command3.TabIndex = 8
		Me.Command3.Text = "キャンセル"
		Me.Command3.UseVisualStyleBackColor = False
		'
		'_Command2_4
		'
		Me._Command2_4.BackColor = System.Drawing.SystemColors.Control
		Me._Command2_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command2_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.SetIndex(Me._Command2_4, CType(4, Short))
		Me._Command2_4.Location = New System.Drawing.Point(8, 184)
		Me._Command2_4.Name = "_Command2_4"
		Me._Command2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command2_4.Size = New System.Drawing.Size(345, 25)
		Me._Command2_4.TabIndex = 7
		Me._Command2_4.Text = "Command2"
		Me._Command2_4.UseVisualStyleBackColor = False
		Me._Command2_4.Visible = False
		'
		'_Command2_3
		'
		Me._Command2_3.BackColor = System.Drawing.SystemColors.Control
		Me._Command2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command2_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.SetIndex(Me._Command2_3, CType(3, Short))
		Me._Command2_3.Location = New System.Drawing.Point(8, 156)
		Me._Command2_3.Name = "_Command2_3"
		Me._Command2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command2_3.Size = New System.Drawing.Size(345, 25)
		Me._Command2_3.TabIndex = 6
		Me._Command2_3.Text = "Command2"
		Me._Command2_3.UseVisualStyleBackColor = False
		Me._Command2_3.Visible = False
		'
		'_Command2_2
		'
		Me._Command2_2.BackColor = System.Drawing.SystemColors.Control
		Me._Command2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.SetIndex(Me._Command2_2, CType(2, Short))
		Me._Command2_2.Location = New System.Drawing.Point(8, 128)
		Me._Command2_2.Name = "_Command2_2"
		Me._Command2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command2_2.Size = New System.Drawing.Size(345, 25)
		Me._Command2_2.TabIndex = 5
		Me._Command2_2.Text = "Command2"
		Me._Command2_2.UseVisualStyleBackColor = False
		Me._Command2_2.Visible = False
		'
		'_Command2_1
		'
		Me._Command2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.SetIndex(Me._Command2_1, CType(1, Short))
		Me._Command2_1.Location = New System.Drawing.Point(8, 100)
		Me._Command2_1.Name = "_Command2_1"
		Me._Command2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command2_1.Size = New System.Drawing.Size(345, 25)
		Me._Command2_1.TabIndex = 4
		Me._Command2_1.Text = "Command2"
		Me._Command2_1.UseVisualStyleBackColor = False
		Me._Command2_1.Visible = False
		'
		'_Command2_0
		'
		Me._Command2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.SetIndex(Me._Command2_0, CType(0, Short))
		Me._Command2_0.Location = New System.Drawing.Point(8, 72)
		Me._Command2_0.Name = "_Command2_0"
		Me._Command2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command2_0.Size = New System.Drawing.Size(345, 25)
		Me._Command2_0.TabIndex = 3
		Me._Command2_0.Text = "Command2"
		Me._Command2_0.UseVisualStyleBackColor = False
		Me._Command2_0.Visible = False
		'
		'Command1N
		'
		Me.Command1N.BackColor = System.Drawing.SystemColors.Control
		Me.Command1N.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1N.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command1N.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1N.Location = New System.Drawing.Point(328, 22)
		Me.Command1N.Name = "Command1N"
		Me.Command1N.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1N.Size = New System.Drawing.Size(45, 25)
		Me.Command1N.TabIndex = 1
		Me.Command1N.Text = "検索"
		Me.Command1N.UseVisualStyleBackColor = False
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.Text1.Location = New System.Drawing.Point(4, 22)
		Me.Text1.MaxLength = 0
		Me.Text1.Multiline = True
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(317, 23)
		Me.Text1.TabIndex = 0
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 54)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(337, 13)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "検索結果が？件ありました。"
		Me.Label2.Visible = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(4, 4)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(189, 17)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "検索する住所を入力してください。"
		'
		'Button1
		'
		Me.Button1.Location = New System.Drawing.Point(285, 0)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(54, 22)
		Me.Button1.TabIndex = 12
		Me.Button1.Text = "貼り付け"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'Form6
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(380, 244)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.VScroll1)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me._Command2_4)
		Me.Controls.Add(Me._Command2_3)
		Me.Controls.Add(Me._Command2_2)
		Me.Controls.Add(Me._Command2_1)
		Me.Controls.Add(Me._Command2_0)
		Me.Controls.Add(Me.Command1N)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Form6"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "住所(ランドマーク)から直接検索           by.Geocoding.jp"
		CType(Me.Command2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Button1 As System.Windows.Forms.Button
#End Region 
End Class
