Option Strict Off
Option Explicit On
Friend Class Form8
	Inherits System.Windows.Forms.Form
	' The table is filled by Module2 (時系列表示データ更新), which sets its columns and rows.
End Class
