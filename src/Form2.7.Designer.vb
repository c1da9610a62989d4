Partial Class Form2
    Inherits System.Windows.Forms.Form

    Public WithEvents Tcex As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents TetuNo As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents Text1 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Text4 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Text6 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Text8 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents TrCol As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents raiLoood As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents 市町村 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents 時系列 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents 自動更新 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents 全停指定 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
End Class
