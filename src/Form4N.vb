Option Strict Off
Option Explicit On
Friend Class Form4N
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Lists the names that 市町村別ToolStripMenuItem_Click read from rin_jys.dat and shows the
	''' form, which that caller does not show itself.
	''' </summary>
	Public Sub Tiban_JS(ByVal FV() As String)
		List1.Items.Clear()
		List1.Items.AddRange(FV)
		Me.Show()
	End Sub
End Class
