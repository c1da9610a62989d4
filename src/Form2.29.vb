Option Strict Off
Option Explicit On

Partial Friend Class Form2

    ''' <summary>
    ''' 縮尺 (Frame1): the chosen scale becomes the level to show, Sizu (index 0 全道, 1..14 Z8..Z21).
    ''' Above the shown level MapSiz the Shape2 frame marks the part it covers around xPo/yPo (the
    ''' visible centre unless a frame is already placed); 表示 (Command1) or a drag of the frame
    ''' draws it, as in the ×2 mode (Check1). 1/320万 (index 20) has no level in the code.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
        Dim Index As Short = Option1.GetIndex(eventSender)
        If Not Option1(Index).Checked Or Index > 14 Then Exit Sub
        If Shape2.Visible = False Then
            xPo = Me.ClientRectangle.Width / 2 - Panel1.Left
            yPo = Me.ClientRectangle.Height / 2 - Panel1.Top
        End If
        Sizu = Index
        Shape2.Visible = (Sizu > MapSiz)
        If Shape2.Visible Then CasolV(Sizu) Else Picture1.Refresh()
        Command1.Enabled = True
    End Sub

    ''' <summary>
    ''' 最新地図を取得: while checked the tile loader fetches every tile of the view again instead of
    ''' taking the cached one (B_GIS), until OpenStreetMap clears it a few redraws later. Checking
    ''' it fetches the view at once.
    ''' </summary>
    Private Sub 地図更新ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 地図更新ToolStripMenuItem.Click
        地図更新ToolStripMenuItem.Checked = Not 地図更新ToolStripMenuItem.Checked
        If 地図更新ToolStripMenuItem.Checked Then
            中心再表示()
        End If
    End Sub

    ''' <summary>
    ''' 表示範囲地図ダウンロード → サーバー / インターネット: where the tiles of the shown range come
    ''' from, GmapDL 0 the shared server's copies, 1 the internet only (B_GIS, OpenStreetMap);
    ''' then the view is fetched from there.
    ''' </summary>
    Private Sub サーバーToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles サーバーToolStripMenuItem.Click, インターネットToolStripMenuItem.Click
        If eventSender Is サーバーToolStripMenuItem Then GmapDL = 0 Else GmapDL = 1
        サーバーToolStripMenuItem.Checked = (GmapDL = 0)
        インターネットToolStripMenuItem.Checked = (GmapDL = 1)
        中心再表示()
    End Sub

    ''' <summary>お知らせ (GroupBox2) 閉じる.</summary>
    Private Sub Button12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button12.Click
        GroupBox2.Visible = False
    End Sub

End Class
