<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form7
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
	Public WithEvents DGV1 As System.Windows.Forms.DataGridView
	Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents Command6 As System.Windows.Forms.Button
	Public WithEvents Command5 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'   修正するには、Windows フォーム デザイナを使用してください。
	'   コード エディタを使わないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.DGV1 = New System.Windows.Forms.DataGridView()
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Command6 = New System.Windows.Forms.Button()
		Me.Command5 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'DGV1
		'
		Me.DGV1.AllowUserToAddRows = False
		Me.DGV1.AllowUserToDeleteRows = False
		Me.DGV1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.DGV1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10})
		Me.DGV1.Location = New System.Drawing.Point(4, 4)
		Me.DGV1.Name = "DGV1"
		Me.DGV1.ReadOnly = True
		Me.DGV1.RowHeadersWidth = 20
		Me.DGV1.RowTemplate.Height = 18
		Me.DGV1.Size = New System.Drawing.Size(932, 360)
		Me.DGV1.TabIndex = 0
		'
		'Column1
		'
		Me.Column1.HeaderText = "フィーダNo"
		Me.Column1.Name = "Column1"
		Me.Column1.ReadOnly = True
		Me.Column1.Width = 60
		'
		'Column2
		'
		Me.Column2.HeaderText = "フィーダ名"
		Me.Column2.Name = "Column2"
		Me.Column2.ReadOnly = True
		Me.Column2.Width = 120
		'
		'Column3
		'
		Me.Column3.HeaderText = "電源停電戸数"
		Me.Column3.Name = "Column3"
		Me.Column3.ReadOnly = True
		Me.Column3.Width = 80
		'
		'Column4
		'
		Me.Column4.HeaderText = "配電線停電戸数"
		Me.Column4.Name = "Column4"
		Me.Column4.ReadOnly = True
		Me.Column4.Width = 80
		'
		'Column5
		'
		Me.Column5.HeaderText = "総戸数"
		Me.Column5.Name = "Column5"
		Me.Column5.ReadOnly = True
		Me.Column5.Width = 70
		'
		'Column6
		'
		Me.Column6.HeaderText = "備考"
		Me.Column6.Name = "Column6"
		Me.Column6.ReadOnly = True
		Me.Column6.Width = 140
		'
		'Column7
		'
		Me.Column7.HeaderText = "住所"
		Me.Column7.Name = "Column7"
		Me.Column7.ReadOnly = True
		Me.Column7.Width = 200
		'
		'Column8
		'
		Me.Column8.HeaderText = "電流"
		Me.Column8.Name = "Column8"
		Me.Column8.ReadOnly = True
		Me.Column8.Width = 70
		'
		'Column9
		'
		Me.Column9.HeaderText = "事業所"
		Me.Column9.Name = "Column9"
		Me.Column9.ReadOnly = True
		Me.Column9.Width = 60
		'
		'Column10
		'
		Me.Column10.HeaderText = "市町村"
		Me.Column10.Name = "Column10"
		Me.Column10.ReadOnly = True
		Me.Column10.Width = 90
		'
		'Command6
		'
		Me.Command6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Command6.Enabled = False
		Me.Command6.Location = New System.Drawing.Point(4, 370)
		Me.Command6.Name = "Command6"
		Me.Command6.Size = New System.Drawing.Size(300, 25)
		Me.Command6.TabIndex = 1
		Me.Command6.Text = "エリア地図表示"
		Me.Command6.UseVisualStyleBackColor = True
		'
		'Command5
		'
		Me.Command5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Command5.Enabled = False
		Me.Command5.Location = New System.Drawing.Point(312, 370)
		Me.Command5.Name = "Command5"
		Me.Command5.Size = New System.Drawing.Size(120, 25)
		Me.Command5.TabIndex = 2
		Me.Command5.Text = "停電住所表示"
		Me.Command5.UseVisualStyleBackColor = True
		'
		'Command2
		'
		Me.Command2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Command2.Enabled = False
		Me.Command2.Location = New System.Drawing.Point(440, 370)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(120, 25)
		Me.Command2.TabIndex = 3
		Me.Command2.Text = "Command2"
		Me.Command2.UseVisualStyleBackColor = True
		Me.Command2.Visible = False
		'
		'Form7
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(940, 400)
		Me.Controls.Add(Me.DGV1)
		Me.Controls.Add(Me.Command6)
		Me.Controls.Add(Me.Command5)
		Me.Controls.Add(Me.Command2)
		Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Name = "Form7"
		Me.Text = "停電情報"
		CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
