<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form4N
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
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
	Public WithEvents _Command4_0 As System.Windows.Forms.Button
	Public WithEvents _Command4_1 As System.Windows.Forms.Button
	Public WithEvents _Command4_2 As System.Windows.Forms.Button
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents Command4 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'   修正するには、Windows フォーム デザイナを使用してください。
	'   コード エディタを使わないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.CheckBox1 = New System.Windows.Forms.CheckBox()
		Me._Command4_0 = New System.Windows.Forms.Button()
		Me._Command4_1 = New System.Windows.Forms.Button()
		Me._Command4_2 = New System.Windows.Forms.Button()
		Me.List1 = New System.Windows.Forms.ListBox()
		Me.Command4 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		CType(Me.Command4, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Text2
		'
		Me.Text2.Location = New System.Drawing.Point(8, 8)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(256, 19)
		Me.Text2.TabIndex = 0
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(272, 6)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(81, 23)
		Me.Command2.TabIndex = 1
		Me.Command2.Text = "Command2"
		Me.Command2.UseVisualStyleBackColor = True
		Me.Command2.Visible = False
		'
		'CheckBox1
		'
		Me.CheckBox1.Location = New System.Drawing.Point(272, 38)
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.Size = New System.Drawing.Size(81, 20)
		Me.CheckBox1.TabIndex = 2
		Me.CheckBox1.Text = "CheckBox1"
		Me.CheckBox1.Visible = False
		'
		'_Command4_0
		'
		Me.Command4.SetIndex(Me._Command4_0, CType(0, Short))
		Me._Command4_0.Location = New System.Drawing.Point(8, 36)
		Me._Command4_0.Name = "_Command4_0"
		Me._Command4_0.Size = New System.Drawing.Size(81, 23)
		Me._Command4_0.TabIndex = 3
		Me._Command4_0.Text = "Command4"
		Me._Command4_0.UseVisualStyleBackColor = True
		Me._Command4_0.Visible = False
		'
		'_Command4_1
		'
		Me.Command4.SetIndex(Me._Command4_1, CType(1, Short))
		Me._Command4_1.Location = New System.Drawing.Point(96, 36)
		Me._Command4_1.Name = "_Command4_1"
		Me._Command4_1.Size = New System.Drawing.Size(81, 23)
		Me._Command4_1.TabIndex = 4
		Me._Command4_1.Text = "Command4"
		Me._Command4_1.UseVisualStyleBackColor = True
		Me._Command4_1.Visible = False
		'
		'_Command4_2
		'
		Me.Command4.SetIndex(Me._Command4_2, CType(2, Short))
		Me._Command4_2.Location = New System.Drawing.Point(184, 36)
		Me._Command4_2.Name = "_Command4_2"
		Me._Command4_2.Size = New System.Drawing.Size(81, 23)
		Me._Command4_2.TabIndex = 5
		Me._Command4_2.Text = "Command4"
		Me._Command4_2.UseVisualStyleBackColor = True
		Me._Command4_2.Visible = False
		'
		'List1
		'
		Me.List1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.List1.IntegralHeight = False
		Me.List1.ItemHeight = 12
		Me.List1.Location = New System.Drawing.Point(8, 66)
		Me.List1.Name = "List1"
		Me.List1.Size = New System.Drawing.Size(345, 330)
		Me.List1.TabIndex = 6
		'
		'Form4N
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(361, 404)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.CheckBox1)
		Me.Controls.Add(Me._Command4_0)
		Me.Controls.Add(Me._Command4_1)
		Me.Controls.Add(Me._Command4_2)
		Me.Controls.Add(Me.List1)
		Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Name = "Form4N"
		Me.Text = "Form4N"
		CType(Me.Command4, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
