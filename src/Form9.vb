Option Strict Off
Option Explicit On
Friend Class Form9
	Inherits System.Windows.Forms.Form
	' The table is filled by Module2 (市町村表示データ更新), which sets its columns and rows.
End Class
