' Turns mouse releases on the map picture into actions chosen by modifier keys and mouse button,
' and handles menu commands for the point legend, the photo layer, image export, point size and
' loading lightning records. Screen pixels and map coordinates are converted using the shared
' scales Xpc/Ypc and the origin XMi/yMa. Screen y grows downward while map y grows upward.
' Position corrections are kept in the 座標補正 arrays, scaled by 800000 east-west and 1200000
' north-south. Several handlers first change shared form state, then clear Picture1.Image and call
' JyusouHyouji to redraw. Loaded lightning records go into RaiDt, indexed up to RaiN, and HScroll1
' is sized to match.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class Form2
	Inherits System.Windows.Forms.Form
	
	Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
		' Dividing the MouseButtons flags by &H100000 gives the classic codes: Left 1, Right 2,
		' Middle 4.
		Dim Button As Short = eventArgs.Button \ &H100000
		' Dividing the modifier flags by &H10000 gives Shift 1, Control 2 and Alt 4, summed when
		' combined, so Shift+Ctrl is 3.
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		Dim i As Short
		Dim xOMI, yOMI As Double
		
		' With no modifier and a positive XDS, the release goes to Command1's handler. With Shift
		' and a visible Frame18, it goes to Button30's handler. Neither case reaches the branches
		' below.
		If Shift = 0 And XDS > 0 Then
			Command1_Click(Command1, New System.EventArgs())
			Exit Sub
		ElseIf Shift = 1 And Frame18.Visible Then 
			Button30_Click(Button30, New System.EventArgs())
			Exit Sub
		End If
		' Releases are ignored while the form shows the wait cursor.
		If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
		If Picture1.Cursor Is Cursors.Help Then
			Label5(199).Visible = False
		End If
		' Restores the picture cursor, which may have been switched to Help, to the mode that
		' KisuuST selects.
		If (KisuuST) Then
			Picture1.Cursor = Cursors.Cross
		Else
			Picture1.Cursor = Cursors.Default
		End If
		' Ctrl+left finishes a two-point line from Line2's start to the release point and stores
		' both ends in P9_EN.
		If Shift = 2 And P9xy(3) > 0 And Button = 1 Then
            Dim GG As System.Drawing.Graphics
            Dim Tpen As Pen
            Picture1.Refresh()

			GG = Picture1.CreateGraphics()
			
            Tpen = New Pen(Drawing.Color.Orange, 2)
			GG.DrawLine(Tpen, Line2.X1, Line2.Y1, X, Y)
			Tpen.Dispose()
			' Pixels become map values as x*Xpc+XMi and yMa-y*Ypc, because screen y grows
			' downward. For example, pixel y 100 with Ypc 0.001 and yMa 35 gives 34.9.
			P9_EN(0).R = Line2.X1 * Xpc + XMi
			P9_EN(0).I = yMa - Line2.Y1 * Ypc
			P9_EN(1).R = X * Xpc + XMi
			P9_EN(1).I = yMa - Y * Ypc
			
			
			GG.Dispose()
            Picture1.BackgroundImage = Nothing
			座標計算()
			
		ElseIf Shift = 3 And Button = 1 Then 
			' Ctrl+Shift+left moves an endpoint: the first one if Line2 has a start X, otherwise
			' the second one if it has an end X. The move equals the offset from that Line2 point
			' to the release point.
			If Line2.X1 > 0 Then
				Shape4.Visible = True
				' The new left is the endpoint's pixel column plus the drag offset. For example,
				' endpoint at pixel 200, Line2.X1 at 210 and release at 250 give 240.
				Shape4.Left = CShort((P9_EN(0).R - XMi) / Xpc + X - Line2.X1)
				Shape4.Top = CShort((yMa - P9_EN(0).I) / Ypc + Y - Line2.Y1)
				' Width and Height are made equal to Left and Top. The Shift-drag correction
				' branch later reads the marker's travel as Left-Width and Top-Height.
				Shape4.Width = Shape4.Left
				Shape4.Height = Shape4.Top
				Shape4_Vew()
				' The endpoint is written back from Shape4's position after Shape4_Vew, using the
				' same pixel-to-map conversion as the Ctrl branch.
				P9_EN(0).R = Shape4.Left * Xpc + XMi
				P9_EN(0).I = yMa - Shape4.Top * Ypc
				Shape4.Visible = True
                Picture1.BackgroundImage = Nothing
				座標計算()
			ElseIf Line2.X2 > 0 Then 
				Shape4.Visible = True
				Shape4.Left = CShort((P9_EN(1).R - XMi) / Xpc + X - Line2.X2)
				Shape4.Top = CShort((yMa - P9_EN(1).I) / Ypc + Y - Line2.Y2)
				Shape4.Width = Shape4.Left
				Shape4.Height = Shape4.Top
				Shape4_Vew()
				P9_EN(1).R = Shape4.Left * Xpc + XMi
				P9_EN(1).I = yMa - Shape4.Top * Ypc
				Shape4.Visible = True
                Picture1.BackgroundImage = Nothing
				座標計算()
			Else 
				' With no Line2 endpoint recorded, the marker is only shown.
				Shape4.Visible = True
			End If
			
			
		ElseIf Shift = 1 And Button = 1 And Shape4.Visible And 座標位置補正データToolStripMenuItem.Checked Then 
            ' Shift+left with correction enabled moves the marker by the mouse travel since the
            ' position stored in DZm(2) and DZm(3). That stored position is then updated for the
            ' next release.
            Shape4.Left = CShort(Shape4.Left + X - 座標補正.DZm(2))
            Shape4.Top = CShort(Shape4.Top + Y - 座標補正.DZm(3))
            座標補正.DZm(2) = CInt(X)
            座標補正.DZm(3) = CInt(Y)
            Shape4.Visible = False
            Shape4_Vew()
            Picture1.Refresh()
            ' DZm(0) of zero means no correction entry is selected. In that case a new entry
            ' numbered ZTn is appended; otherwise entry DZm(0) is shifted.
            If 座標補正.DZm(0) = 0 Then
                座標補正.ZTn = 座標補正.ZTn + 1
                座標補正.DZm(0) = 座標補正.ZTn
                ' The pair arrays keep x at 2*n and y at 2*n+1, so entry ZTn needs an upper bound
                ' of 1+2*ZTn.
                ReDim Preserve 座標補正.XY(1 + 2 * 座標補正.ZTn) '座標補正配列の拡張
                ReDim Preserve 座標補正.XYZ(1 + 2 * 座標補正.ZTn) '座標補正配列の拡張
                ' Tei holds one value per entry. It is set below to the whole-day OLE Automation
                ' date minus 43000.
                ReDim Preserve 座標補正.Tei(座標補正.ZTn)
                ' The XYZ shift is the pixel travel times Xpc or Ypc, scaled by 800000 or 1200000,
                ' the same factors the hit test divides by. For example, 3 px with Xpc 0.0001 adds
                ' 240. The north-south value subtracts because screen y is inverted.
                ReDim Preserve 座標補正.SXYZ(1 + 2 * 座標補正.ZTn)
                座標補正.XY(2 * 座標補正.ZTn) = WCPxy(2 * 座標補正.DZm(1)) '地図上の東西位置
                座標補正.XY(2 * 座標補正.ZTn + 1) = WCPxy(2 * 座標補正.DZm(1) + 1) '〃　南北位置
                座標補正.XYZ(2 * 座標補正.DZm(0)) = (Shape4.Left - Shape4.Width) * Xpc * 800000 + 座標補正.XYZ(2 * 座標補正.DZm(0)) '地図上の東西位置
                座標補正.XYZ(2 * 座標補正.DZm(0) + 1) = 座標補正.XYZ(2 * 座標補正.DZm(0) + 1) - (Shape4.Top - Shape4.Height) * Ypc * 1200000 '〃　南北位置
                座標補正.Tei(座標補正.DZm(0)) = Int(Now.ToOADate) - 43000
                座標補正.ZureSort()
            Else
                座標補正.XYZ(2 * 座標補正.DZm(0)) = (Shape4.Left - Shape4.Width) * Xpc * 800000 + 座標補正.XYZ(2 * 座標補正.DZm(0)) '地図上の東西位置
                座標補正.XYZ(2 * 座標補正.DZm(0) + 1) = 座標補正.XYZ(2 * 座標補正.DZm(0) + 1) - (Shape4.Top - Shape4.Height) * Ypc * 1200000 '〃　南北位置
                座標補正.Tei(座標補正.DZm(0)) = Int(Now.ToOADate) - 43000
                ' Every other entry listed in XYZ_SNo gets the same shift and timestamp. The loop
                ' runs only when XYZ_SNoN is above zero, and it skips DZm(0) so that entry is not
                ' shifted twice.
                If XYZ_SNoN > 0 Then
                    For i = 0 To XYZ_SNoN
                        If XYZ_SNo(i) <> 座標補正.DZm(0) Then
                            座標補正.XYZ(2 * XYZ_SNo(i)) = (Shape4.Left - Shape4.Width) * Xpc * 800000 + 座標補正.XYZ(2 * XYZ_SNo(i)) '地図上の東西位置
                            座標補正.XYZ(2 * XYZ_SNo(i) + 1) = 座標補正.XYZ(2 * XYZ_SNo(i) + 1) - (Shape4.Top - Shape4.Height) * Ypc * 1200000 '〃　南北位置
                            座標補正.Tei(XYZ_SNo(i)) = Int(Now.ToOADate) - 43000 '15/12/07
                        End If
                    Next i
                End If
            End If
            ' Redraws the layers with the new corrections and enables saving them.
            JyusouHyouji()
            座標保存.Enabled = True
		ElseIf Shift = 1 Then 
			' Any other Shift release does nothing.
			Exit Sub
		ElseIf Shape4.Visible Then 
			' Otherwise, a release while the marker is shown just hides it.
			Shape4.Visible = False
			
			
		ElseIf Shift >= 1 And Button = 1 Then 
			Exit Sub
		ElseIf Button = 2 Then 
			' A right release hides the rubber-band line Line2.
			Line2.Visible = False
			Picture1.Refresh()
		Else
			' A nonnegative XDS is reset to zero; only a negative XDS leads on to panning or
			' selection.
			If XDS >= 0 Then
				XDS = 0
			Else
				' Recentres the panel when the picture does not fill the client area or the panel
				' has left its home offset (top 50, left 7). This is skipped while Check1 is
				' checked.
				If ((Me.ClientRectangle.Height > (Picture1.Height + Panel1.Top) Or Panel1.Top > 50) Or (Me.ClientRectangle.Width > (Picture1.Width + Panel1.Left) Or Panel1.Left > 7)) And Check1.Checked = False Then
					Picture1.Image = Nothing
					' PT and PL centre the picture in the client area. For example, picture height
					' 1000 and client height 600 give PT = 50 - 450/2 = -175.
					PT = CShort(50 - (Picture1.Height - Me.ClientRectangle.Height + 50) / 2)
					PL = CShort(7 - (Picture1.Width - Me.ClientRectangle.Width - 7) / 2)
					If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
					
					DNoJp = 0
                    ' xPo and yPo combine the old panel position with the new PT/PL, so they give
                    ' the picture centre shifted by the pan amount.
                    xPo = Picture1.Width / 2 - Panel1.Left + PL - 2
                    yPo = Picture1.Height / 2 - (Panel1.Top - PT) - 2
					
					If Panl_ST = True Then '雑踏中
						' The current background is copied into a new map-sized bitmap, offset by
						' the panel's move, so drawn content keeps its place on screen. On Error
						' Resume Next lets any failure in this copy pass without stopping the
						' handler.
						Dim Aa As New Bitmap(CInt(MapSizX), CInt(MapSizY))
						Dim Bb As New Bitmap(CInt(MapSizX), CInt(MapSizY))
						Dim Gg As Graphics
						Gg = Graphics.FromImage(Aa) '描画先とするImageオブジェクト
                        Picture1.BackgroundImage = Nothing
                        Dim Ss As Image = Panel1.BackgroundImage
                        On Error Resume Next
                        Gg.DrawImage(Ss, Panel1.Left - PL - 0, Panel1.Top - PT + 0, Ss.Width, Ss.Height)
                        Panel1.BackgroundImage = Aa '背景として描画
                        ' The old background is disposed only after Aa has replaced it on both
                        ' controls.
                        Ss.Dispose()
                        Picture1.BackgroundImage = Aa '背景として描画
                        Gg.Dispose()
                        Bb.Dispose()
                        On Error GoTo 0
					End If
					
					PT = CShort(50 - (Picture1.Height - Me.ClientRectangle.Height + 50) / 2)
					PL = CShort(7 - (Picture1.Width - Me.ClientRectangle.Width - 7) / 2)
					
					Panel1.Top = CInt(PT)
					Panel1.Left = CInt(PL)
					' Each position is a distance from the form's size minus the panel offset,
					' e.g. 80 px left of the form's centre.
					PictureBox1.Left = CInt(Me.Width / 2 - 80 - Panel1.Left)
					PictureBox1.Top = CInt(Me.Height - 60 - Panel1.Top)
					PictureBox2.Left = CInt(Me.Width / 2 - 80 - Panel1.Left)
					PictureBox2.Top = CInt(Me.Height - 60 - Panel1.Top)
					Label17.Left = CInt(Me.Width - 200 - Label17.Width - Panel1.Left)
					Label17.Top = CInt(Me.Height - 50 - Panel1.Top)
					
					
					' Hyouji redraws at the new position, and the handler ends before the
					' selection step.
					Hyouji()
					
					Exit Sub
				End If
				
				
				
				' And binds tighter than Or, so this exits on a left release while Line2 is shown,
				' or whenever KisuuST is set.
				If Button = 1 And Line2.Visible Or KisuuST Then Exit Sub
				If XYES(0) > 0 Then
					If LoWN > 0 And HiLo.Checked = True Then
						' Gives the map position of Shape1(3)'s centre (6 px in from its corner),
						' measured from the map centre and based on XE and YN.
						xOMI = XE + ((Shape1(3).Left + 6) - MapSizX / 2) * Xpc
						yOMI = YN - ((Shape1(3).Top + 6) - MapSizY / 2) * Ypc
						For i = 0 To LoWN
	                        If CDbl(xOMI + (Xpc * 6)) > ((Loxy(4 * LoWnP(2, i)) + 座標補正.XYZ(LoWnP(0, i) * 2) / 800000 + 142)) And (xOMI - (Xpc * 6)) < ((Loxy(4 * LoWnP(2, i)) + 座標補正.XYZ(LoWnP(0, i) * 2) / 800000 + 142)) AndAlso CDbl(yOMI + (Ypc * 6)) > ((Loxy(1 + 4 * LoWnP(2, i)) + 座標補正.XYZ(LoWnP(0, i) * 2 + 1) / 1200000 + 42)) And (yOMI - (Ypc * 6)) < ((Loxy(1 + 4 * LoWnP(2, i)) + 座標補正.XYZ(LoWnP(0, i) * 2 + 1) / 1200000 + 42)) Then
								' On a hit, the position snaps to the uncorrected Loxy endpoint
								' plus the same offsets, and the marker turns translucent green.
								xOMI = CDbl(Loxy(4 * LoWnP(2, i))) + 142
								yOMI = CDbl(Loxy(1 + 4 * LoWnP(2, i))) + 42
								Shape1_3_FillColor = System.Drawing.Color.FromArgb(160, 128, 255, 128)
	                            Exit For
	                        ElseIf CDbl(xOMI + (Xpc * 6)) > ((Loxy(2 + 4 * LoWnP(2, i)) + 座標補正.XYZ(LoWnP(1, i) * 2) / 800000 + 142)) And (xOMI - (Xpc * 6)) < ((Loxy(2 + 4 * LoWnP(2, i)) + 座標補正.XYZ(LoWnP(1, i) * 2) / 800000 + 142)) AndAlso CDbl(yOMI + (Ypc * 6)) > ((Loxy(3 + 4 * LoWnP(2, i)) + 座標補正.XYZ(LoWnP(1, i) * 2 + 1) / 1200000 + 42)) And (yOMI - (Ypc * 6)) < ((Loxy(3 + 4 * LoWnP(2, i)) + 座標補正.XYZ(LoWnP(1, i) * 2 + 1) / 1200000 + 42)) Then
	                            xOMI = CDbl(Loxy(2 + 4 * LoWnP(2, i))) + 142
	                            yOMI = CDbl(Loxy(3 + 4 * LoWnP(2, i))) + 42
	                            Shape1_3_FillColor = System.Drawing.Color.FromArgb(160, 128, 255, 128)
	                            Exit For
	                        End If
						Next i
						
						' A completed For leaves i at LoWN+1, meaning no hit: the marker turns red
						' and ESelLoNo is -1. Otherwise ESelLoNo keeps the matched line's index.
						If i = LoWN + 1 Then 
							Shape1_3_FillColor = System.Drawing.Color.FromArgb(32, 255, 0, 0)
							ESelLoNo = -1
						Else
							ESelLoNo = i
						End If
					End If
				End If
				' Redraws the overlay shapes and lines after the selection.
				Picture1.Refresh()
				Shape1_Vew()
				Shape2_Vew()
				Shape3_Vew()
				Line3_Vew()
				Line2_Vew()
				If 任意文字表示ToolStripMenuItem.Checked Then Label5(198).Visible = True
			End If
		End If
		
	End Sub
	
    Public Sub HPoint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HPoint.Click
        Dim Index As Short = HPoint.GetIndex(eventSender)
        Dim i, X, Y, Z As Short
        Dim PCol(20) As Integer
        Dim Moji(20) As String
        Dim MCol As Color

        ' Toggles the clicked item; the display then follows HPoint(0), whichever item was
        ' clicked.
        If HPoint(Index).Checked Then
            HPoint(Index).Checked = False
        Else
            HPoint(Index).Checked = True
        End If
        If HPoint(0).Checked Then
            Picture2_0.Visible = False
            HPoint(1).Enabled = True
            HPoint(2).Enabled = True
            ' Each of the 21 legend rows takes the next character of Keijyou as its symbol.
            For i = 0 To 20 '記号の配列
                Moji(i) = Mid(Keijyou, i + 1, 1)
            Next
            ' The angle sweeps from 0 to about pi with blue (cos+1)*128, green sin*256 and red
            ' (1-cos)*128. The first colour is blue, the middle green and the last red. HColMax is
            ' expected to be at most 20, the bound of PCol.
            For i = 0 To HColMax 'y値ごとの色の配列
                Z = (Cos(i / HColMax * 3.14) + 1) * 128
                Y = Sin(i / HColMax * 3.14) * 256
                X = (Cos(i / HColMax * 3.14) - 1) * (-128)
                PCol(i) = RGB(X, Y, Z)
            Next i
            ' After the loop, i equals HColMax+1, and the rows beyond the colour count become
            ' black.
            If 21 > i Then
                For X = i To 20
                    PCol(X) = RGB(0, 0, 0)
                Next X
            End If
            ' The legend box is 110 by 270 in the bottom-right corner; 21 rows of 12 px below a 12
            ' px title fit its height.
            Picture3.Visible = True
            Picture3.Image = Nothing
            Picture3.Top = Me.ClientRectangle.Height - 270
            Picture3.Left = Me.ClientRectangle.Width - 110
            Picture3.Width = 110
            Picture3.Height = 270
            Pic3_BW(15)

            X = 10
            Y = 0
            MCol = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
            TextOut_H(Picture3, X, Y, HDTName, MCol)
            ' Each row shows the name at x 2 and the symbol in its colour at x 65. The HCol label
            ' at x 80 appears only on rows that have a colour.
            For i = 0 To 20
                X = 2
                Y = i * 12 + 12
                MCol = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                TextOut_H(Picture3, X, Y, Trim(KeijyouName(i).DT), MCol)


                X = 65
                Y = i * 12 + 12
                MCol = System.Drawing.ColorTranslator.FromOle(PCol(i))
                TextOut_H(Picture3, X, Y, Moji(i), MCol)
                X = 80
                Y = i * 12 + 12
                If i <= HColMax Then
                    TextOut_H(Picture3, X, Y, HCol(i), MCol)
                End If
            Next
        Else
            ' Turning the mode off also unchecks and disables the two dependent items and brings
            ' back Picture2_0.
            HPoint(1).Enabled = False
            HPoint(1).Checked = False
            HPoint(2).Enabled = False
            HPoint(2).Checked = False
            Picture3.Visible = False
            Picture2_0.Visible = True
        End If
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub
	
    Public Sub Poto_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Poto.Click
        ' Turning photos on unchecks 設備画像 and disables both registration items. Turning them off
        ' clears the overlay and resets PotoURLN to 0.
        If Poto.Checked = False Then
            Poto.Checked = True
            設備画像.Checked = False
            画像登録360.Enabled = False
            画像登録GPS.Enabled = False
        Else
            Poto.Checked = False
            Picture1.Image = Nothing
            PotoURLN = 0
        End If
        JyusouHyouji()
    End Sub
	
    Public Sub PSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PSave.Click
        Dim Index As Short = PSave.GetIndex(eventSender)
        Dim SaveDialog As New SaveFileDialog
        Dim GG As Graphics
        Dim Sz As System.Drawing.Size
        Dim Jj As Short

        SaveDialog.Title = "画像ファイル保存"

        ' Item 0 saves as BMP; any other item saves as PNG.
        If Index = 0 Then
            SaveDialog.Filter = "画像ファイル (*.bmp)|*.bmp"
        Else
            SaveDialog.Filter = "画像ファイル (*.PNG)|*.png"
        End If

        If SaveDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Builds the export in Picture4 at full map size in three layers: the base, then any
            ' overlay background, then Picture1.Image stretched to Picture4.
            Picture4.Image = Nothing
            Picture4.Height = CInt(MapSizY)
            Picture4.Width = CInt(MapSizX)
            GG = AutoGraphics(Picture4)
            ' The base comes from Panel1's background when Check1 is clear, otherwise from
            ' Picture1's.
            If Check1.Checked = False Then '3D表示
                GG.DrawImage(Panel1.BackgroundImage, New Rectangle(New Point(0, 0), Panel1.Size))
            Else
                GG.DrawImage(Picture1.BackgroundImage, New Rectangle(New Point(0, 0), Panel1.Size))
            End If

            ' Picture1's background is layered again only when an overlay map is active and the
            ' background exists. The 地番Shape case also needs MapSiz above 8.
            If (DroMap.Checked Or 地番図取り込みToolStripMenuItem.Checked Or TMap_Cx > 0 Or Haza_Cx > 0 Or (地番Shape読込ToolStripMenuItem.Checked And MapSiz > 8)) And Not IsNothing(Picture1.BackgroundImage) Then
                GG.DrawImage(Picture1.BackgroundImage, New Rectangle(New Point(0, 0), Panel1.Size))
            End If
            GG.DrawImage(Picture1.Image, New Rectangle(New Point(0, 0), Picture4.Size))

            Jj = MsgBox("凡例を埋め込みますか？", MsgBoxStyle.YesNo)


            If Jj = vbYes Then
                ' The Picture3 legend is drawn at double size in the bottom-right corner, 10 px
                ' above the bottom. Otherwise Picture2_1, or else Picture2_0, is drawn at its own
                ' size in the corner.
                If Picture3.Visible = True Then
                    Sz.Height = Picture3.Height * 2
                    Sz.Width = Picture3.Width * 2

                    GG.DrawImage(Picture3.Image, New Rectangle(New Point(Picture4.ClientRectangle.Width - Picture3.ClientRectangle.Width * 2, Picture4.ClientRectangle.Height - Picture3.ClientRectangle.Height * 2 - 10), Sz))
                ElseIf Picture2_0.Visible = True And Picture2_1.Visible = False Then
                    GG.DrawImage(Picture2_0.Image, New Rectangle(New Point(Picture4.ClientRectangle.Width - Picture2_0.ClientRectangle.Width, Picture4.ClientRectangle.Height - Picture2_0.ClientRectangle.Height), Picture2_0.Size))
                ElseIf Picture2_1.Visible = True Then
                    GG.DrawImage(Picture2_1.Image, New Rectangle(New Point(Picture4.ClientRectangle.Width - Picture2_1.ClientRectangle.Width, Picture4.ClientRectangle.Height - Picture2_1.ClientRectangle.Height), Picture2_1.Size))
                End If
            End If
            LabelPrint()
            If (Index = 0) Then
                Picture4.Image.Save(SaveDialog.FileName, Imaging.ImageFormat.Bmp)
            Else
                'PNG画像で出力
                Picture4.Image.Save(SaveDialog.FileName, Imaging.ImageFormat.Png)
            End If
            ' Picture4 is cleared after saving. The cursor is reset even when the dialog is
            ' cancelled.
            Picture4.Image = Nothing
            GG.Dispose()
        End If
        Me.Cursor = Cursors.Default
    End Sub
	
    Public Sub PSZ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PSZ.Click
        Dim Index As Short = PSZ.GetIndex(eventSender)

        ' Acts as a radio group: the item at the old HPsz is unchecked, then the clicked index is
        ' stored and checked.
        PSZ(HPsz).Checked = False
        HPsz = CByte(Index)
        PSZ(HPsz).Checked = True
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub
	
	Public Sub raiLoood_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles raiLoood.Click
		Dim Index As Short = raiLoood.GetIndex(eventSender)
		
		Dim RK As String
		Dim Nh(5), Eh(5) As Short
        Dim LongArray() As String


		' Item 2 opens the past-data dialog only when 全社外 is below 1; otherwise it shows a
		' message.
		If Index = 2 Then
			If 全社外 < 1 Then
				RaiSVForm.ShowDialog()
			Else
				MsgBox("過去雷データにアクセスできません。")
			End If
			Exit Sub
		End If
		
		Dim OFD As New OpenFileDialog
		OFD.Title = "雷データの読み込み"
		OFD.Filter = "LLS出力ファイル (*selvevik*)|*selvevik*" '2018/01/30 落雷データ読込対応分に変更
		If OFD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
			Me.Cursor = Cursors.WaitCursor
			' Finally closes file 56 even if parsing throws, but the exception itself is not
			' caught here.
			FileOpen(56, OFD.FileName, OpenMode.Input)
			Try
			' Skips the first line and then lines containing '>'. The first line without '>' ends
			' the skip and is discarded, not parsed.
			RK = LineInput(56)
            Do
                RK = LineInput(56)
                If InStr(RK, ">") = 0 Then
                    Exit Do
                End If
            Loop

			' Item 0 resets RaiN to -1 so the file replaces existing records; other items append
			' after RaiN.
			If Index = 0 Then
				RaiN = -1 '本来の作業用です。
			End If
			Kako = 1
            NewDtF = 1 '楕円新LLs用フラグ
            Do Until EOF(56)
                RK = LineInput(56)
                '↓楕円新LLs用
                LongArray = Split(RK, ",")
                ' Only rows with exactly 16 comma-separated fields are stored. Val turns
                ' non-numeric text into 0.
                If UBound(LongArray) = 15 Then
                    ' RaiDt grows by one slot per record, so RaiN stays the last index, or -1 when
                    ' nothing is loaded.
                    ReDim Preserve RaiDt(RaiN + 1)
                    RaiN = RaiN + 1
                    RaiDt(RaiN).Dt.DeTm = CDeL(DHConv(LongArray(0)))
                    RaiDt(RaiN).Dt.N = NCint(CSng(Val(LongArray(1))))
                    RaiDt(RaiN).Dt.E = ECint(CSng(Val(LongArray(2))))
                    RaiDt(RaiN).Dt.I = CRaI(CShort(Val(LongArray(3))))
                    RaiDt(RaiN).T = CByte(Val(LongArray(4)))
                End If

            Loop

            Finally
                FileClose(56)
            End Try
            If RaiN < 0 Then Me.Cursor = Cursors.Default : Exit Sub

            Timer1.Enabled = False
			Picture1.Image = Nothing
			UALF_Men.Checked = False
            GrHyouge()
            'パネル１描画環境確立
            JyusouHyouji()
            Me.Cursor = Cursors.Default
            Check3.Visible = True
            ' The highest value a user can scroll to is Maximum-LargeChange+1, so this setting
            ' lets HScroll1 reach exactly RaiN. For example, RaiN 99 and LargeChange 10 give
            ' Maximum 108.
            HScroll1.Maximum = RaiN + HScroll1.LargeChange - 1
            ' The label and ScrollTime start at the first record's time.
            Label2.Text = VB6.Format(CDeW(RaiDt(0).Dt.DeTm), "yy/mm/dd hh:mm")
            ScrollTime = CDeW(RaiDt(0).Dt.DeTm)
            HScroll1.Value = 0
        End If
	End Sub
End Class
