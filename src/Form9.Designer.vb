<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form9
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
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'   修正するには、Windows フォーム デザイナを使用してください。
	'   コード エディタを使わないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.DGV1 = New System.Windows.Forms.DataGridView()
		CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'DGV1
		'
		Me.DGV1.AllowUserToAddRows = False
		Me.DGV1.AllowUserToDeleteRows = False
		Me.DGV1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.DGV1.Location = New System.Drawing.Point(0, 0)
		Me.DGV1.Name = "DGV1"
		Me.DGV1.ReadOnly = True
		Me.DGV1.RowHeadersWidth = 20
		Me.DGV1.RowTemplate.Height = 18
		Me.DGV1.Size = New System.Drawing.Size(800, 400)
		Me.DGV1.TabIndex = 0
		'
		'Form9
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(800, 400)
		Me.Controls.Add(Me.DGV1)
		Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Name = "Form9"
		Me.Text = "市町村別停電データ"
		CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
