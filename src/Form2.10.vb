' Handles mouse movement over the map picture box Picture1. Depending on the button and modifier
' keys held, it drags an overlay, pans the map view or the panel, measures a distance, or
' identifies the map feature under the cursor. Buttons and modifiers are first reduced to small
' codes, and then one If chain picks a single mode. The drag modes update shared anchors (XDS/YDS,
' XYES, UrlXY, Xmap/Ymap, DZm), so the next move works from the new position. With no button held,
' the cursor pixel is converted to map coordinates and tested against each loaded feature set in
' turn; this builds LB3, LB5 and the tooltip and snaps X2/Y2 to the matched feature. Modes that do
' not exit early end at label Ex, which repaints Picture1 and redraws every overlay.
Imports System.Drawing.Drawing2D
Imports AlreZo.My
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math

Partial Friend Class Form2
	Inherits System.Windows.Forms.Form

	Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove

		' Integer-dividing the MouseButtons flags gives Left (&H100000) = 1, Right (&H200000) = 2
		' and Middle (&H400000) = 4, so "Button > 1" later means right or middle.
		Dim Button As Short = eventArgs.Button \ &H100000
		' Keys.Shift (&H10000) becomes 1 and Keys.Control (&H20000) becomes 2, so Shift+Ctrl gives
		' 3, which is the value tested by the third drag branch.
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		'''カーソル位置の座標計算
		Dim X1 As Double, X2 As Double, Y1 As Double, Y2 As Double
		Dim PosTxt As String
		Dim Zdz(1) As Single, ZDy(1) As Single
		Dim Lat1 As Single, Lon1 As Single
		Dim ZuIdx As Integer
		Dim WE As Double, WN As Double
		' A fixed 9-hour offset that is added to GPS record timestamps before they are displayed.
		Dim 記録時差 As New TimeSpan(0, 9, 0, 0)
		' Static, so the switch-state labels persist between calls; they are refilled whenever
		' switches are present.
		Static ac(7) As String

		' While a long operation shows the wait cursor, mouse moves are ignored entirely, so
		' nothing is redrawn.
		If Me.Cursor Is System.Windows.Forms.Cursors.WaitCursor Then Exit Sub
		' Resetting LB5.Tag to 0 here matters because the hover code only writes it on a hit, and
		' the moved-position check near the end treats any Tag > 0 as a selected index.
		LB5.Tag = 0 '出力順移動モードクリア
		' While a Line3 segment is being placed, only its free end follows the cursor; every other
		' mode is skipped and the overlays are just redrawn.
		If KisuuST And Line3(0).Visible And KisuuLinN > 0 Then
			Line3(KisuuLinN - 1).X2 = X
			Line3(KisuuLinN - 1).Y2 = Y
			GoTo Ex
		End If
		' Ctrl+left drag: the repaint erases the previous rubber-band line, and an orange line is
		' then drawn straight onto the control from Line2's start to the cursor; it is not kept
		' and disappears on the next repaint.
		If Shift = 2 And Button = 1 Then '地中 
			Picture1.Refresh()
			With Picture1.CreateGraphics
				Dim P As New System.Drawing.Pen(System.Drawing.Color.Orange, 2)
				.DrawLine(P, CType(Line2.X1, Single), CType(Line2.Y1, Single), X, Y)
				.Dispose()
			End With
			Exit Sub
		ElseIf Shift = 1 And Button = 1 And Shape4.Visible And 座標位置補正データToolStripMenuItem.Checked Then
			Shape4.Left = Shape4.Left + X - 座標補正.DZm(2)
			Shape4.Top = Shape4.Top + Y - 座標補正.DZm(3)
			座標補正.DZm(2) = X : 座標補正.DZm(3) = Y
			Picture1.Refresh() : Shape4_Vew()
			Exit Sub
		ElseIf Shift = 3 And Button = 1 Then 'コントロール 
			If Line2.X1 > 0 Then
				Shape4.Visible = True
				Shape4.Left = (P9_EN(0).R - XMi) / Xpc + X - Line2.X1
				Shape4.Top = (yMa - P9_EN(0).I) / Ypc + Y - Line2.Y1
				'''中央座標移動
				Shape4.Width = Shape4.Left
				Shape4.Height = Shape4.Top
				Picture1.Refresh() : Shape4_Vew()
				Exit Sub
			ElseIf Line2.X2 > 0 Then
				Shape4.Visible = True
				Shape4.Left = (P9_EN(1).R - XMi) / Xpc + X - Line2.X2
				Shape4.Top = (yMa - P9_EN(1).I) / Ypc + Y - Line2.Y2
				'''中央座標移動
				Shape4.Width = Shape4.Left
				Shape4.Height = Shape4.Top
				Picture1.Refresh() : Shape4_Vew()
				Exit Sub
			End If
			Exit Sub
		ElseIf Shape4.Visible = True Then
			GoTo Ex
		End If
		If Button = 1 Then
			' XDS >= 0 marks an active drag of the view frame Shape2; the frame centre xPo/yPo
			' moves by the cursor delta and xL/yL hold the frame edges, half of xC/yC on each
			' side.
			If XDS >= 0 Then
				'''マップ移動中     

				xPo = xPo + X - XDS
				yPo = yPo + Y - YDS

				xL(0) = xPo - xC / 2
				xL(1) = xPo + xC / 2
				yL(0) = yPo - yC / 2
				yL(1) = yPo + yC / 2
				'''表示枠 
				If xL(0) < 0 Then '左に移動
					xL(0) = 0
					xL(1) = xC
					xPo = xC / 2
				End If
				If xL(1) > MapSizX Then '右に移動
					xL(1) = MapSizX
					xL(0) = MapSizX - xC
					xPo = MapSizX - xC / 2
				End If

				If yL(0) < 0 Then yL(0) = 0 : yL(1) = yC : yPo = yC / 2
				If yL(1) > MapSizY Then
					yL(1) = MapSizY
					yL(0) = MapSizY - yC
					yPo = MapSizY - yC / 2
				End If

				Shape2.Left = xL(0) : Shape2.Width = xC
				Shape2.Top = yL(0) : Shape2.Height = yC
				XDS = X : YDS = Y
				' The drag continues only while the cursor stays inside the frame and MapSiz <
				' Sizu; otherwise XDS = -1 ends it, so later moves fall through to the other
				' modes.
				If X >= xL(0) And X <= xL(1) And Y >= yL(0) And Y <= yL(1) And MapSiz < Sizu Then
					XDS = X : YDS = Y
					Picture1.Cursor = System.Windows.Forms.Cursors.Arrow                '''移動可
				Else
					Picture1.Cursor = System.Windows.Forms.Cursors.Default
					XDS = -1
				End If
				Picture1.Refresh() : Shape2_Vew()
				Exit Sub
			ElseIf XYES(0) > 0 Then
				'''矢印移動中
				Shape1(0).Left = Shape1(0).Left + X - XYES(0) : Shape1(0).Top = Shape1(0).Top + Y - XYES(1)
				Shape1(1).Left = Shape1(1).Left + X - XYES(0) : Shape1(1).Top = Shape1(1).Top + Y - XYES(1)
				Shape1(3).Left = Shape1(3).Left + X - XYES(0) : Shape1(3).Top = Shape1(3).Top + Y - XYES(1)
				Shape1(2).Left = Shape1(2).Left + X - XYES(0) : Shape1(2).Top = Shape1(2).Top + Y - XYES(1)

				Label14(0).Left = Shape1(0).Left + CDbl(Shape1(0).Width) / 2 - 10
				Label14(0).Top = Shape1(0).Top - 5
				Label14(1).Left = Shape1(1).Left + CDbl(Shape1(1).Width) / 2 - 10
				Label14(1).Top = Shape1(1).Top - 5
				Label14(2).Left = Shape1(2).Left + CDbl(Shape1(2).Width) / 2 - 10
				Label14(2).Top = Shape1(2).Top - 5
				XYES(0) = X : XYES(1) = Y
				Picture1.Refresh() : Shape1_Vew()
				Exit Sub
			ElseIf UrlXY(0) > 0 Then
				'''吹出し移動
				Shape3.Left = Shape3.Left + X - UrlXY(0)
				Shape3.Top = Shape3.Top + Y - UrlXY(1)
				UrlXY(0) = X : UrlXY(1) = Y
			ElseIf Shift = 0 Then
				'''マウスクリック無    
				If Y - Ymap <> 0 And X - Xmap Then Picture1.Cursor = System.Windows.Forms.Cursors.SizeAll
				If Ymap <> 0 Then
					Panel1.Top = Panel1.Top + (Y - Ymap)
					Panel1.Left = Panel1.Left + (X - Xmap)
					' The picture boxes and Label17 are kept at fixed form positions by
					' subtracting Panel1's offset, because they move with the panel.
					PictureBox1.Left = Me.Width / 2 - 80 - Panel1.Left
					PictureBox1.Top = Me.Height - 60 - Panel1.Top
					PictureBox2.Left = Me.Width / 2 - 80 - Panel1.Left
					PictureBox2.Top = Me.Height - 60 - Panel1.Top

					Label17.Left = Me.Width - 200 - Label17.Width - Panel1.Left
					Label17.Top = Me.Height - 50 - Panel1.Top
				End If
				Exit Sub
			End If
		ElseIf Button = 0 Then
			' w/ab store the last hover position handled (set at the end of this branch), so a
			' repeated event at the same pixel skips the whole feature search.
			If w = X And ab = Y Then Exit Sub
			'''マウスボタン押下無
			X2 = XE + (X - CDbl(MapSizX) / 2) * Xpc
			X1 = X2
			Y2 = YN - (Y - CDbl(MapSizY) / 2) * Ypc
			Y1 = Y2
			'マウスカーソル情報更新
			PimX = X : PimY = Y
			' WE/WN add the D_Gps shift to the cursor coordinates; the zoom-menu and
			' plane-coordinate readouts use them, while the feature tests use X1/Y1.
			WE = X2 + D_Gps(0)
			WN = Y2 + D_Gps(1)
			'日本測地座標求方
			LBW.Text = "WE" & Format(WE, "0.00000") & ",WN" & Format(WN, "0.00000")
			' The zoom shown is Sizu + 7, and the tile X/Y come from lX/lY at that zoom, truncated
			' by Int.
			ToolStripMenuItem5.Text = "Z=" & (Sizu + 7) & "X=" & Int(lX(WE, Sizu + 7)) & "Y=" & Int(lY(WN, Sizu + 7))
			' For overlay mode 10 at zooms 10 to 13, the background pixel's colour is looked up:
			' Hex of ToArgb minus its first two (alpha) digits gives the RGB value. For example,
			' opaque red FFFF0000 becomes "FF0000", which is 16711680.
			If Haza_Cx = 10 And (Sizu + 7 < 14 And Sizu + 7 > 9) Then
				Dim bit As Bitmap
				bit = Picture1.BackgroundImage
				If Not IsNothing(bit) Then
					Dim C As Color
					C = bit.GetPixel(X, Y)
					MD.Text = T_CilorCx(Val(" &h" & Mid(Hex(C.ToArgb), 3)))
				End If
			Else
				' Otherwise MD shows the Keizu system number with plane X/Y computed from WE/WN to
				' three decimals.
				MD.Text = "" & Keizu & "/X=" & Format(平面直角座標変換.X座標(Keizu, WE, WN, 1), "0.000") & "/Y=" & Format(平面直角座標変換.Y座標(Keizu, WE, WN, 1), "0.000")

			End If

			PosTxt = "E" & Format(X2, "0.00000")
			PosTxt = PosTxt & " N" & Format(Y2, "0.00000")
			' LB3 starts empty on every move and is then built up by the feature checks below, in
			' order; ToolTip1.Tag = -1 means that no photo was matched.
			LB3.Text = "" : LB3.Tag = "" : ToolTip1.Tag = -1
			'''送電線情報
			Dim I As Integer, K As Short, ii As Integer
			' Towers match when they lie inside a box of ±3 pixels (in map units) around the
			' cursor. The Exit For means only the first matching tower in SoGrN order is reported.
			If Souden.Checked And MapSiz > 1 And Tou > -1 Then
				For I = 0 To Tou
					If X1 + Xpc * 3 > (Dt(0, SoGrN(I)) - D_Gps(0)) And
								 X1 - Xpc * 3 < (Dt(0, SoGrN(I)) - D_Gps(0)) And
								 Y1 + Ypc * 3 > (Dt(1, SoGrN(I)) - D_Gps(1)) And
								Y1 - Ypc * 3 < (Dt(1, SoGrN(I)) - D_Gps(1)) Then
						' The line name is found by adding up the per-line tower counts until they
						' exceed the tower index. With KansenSu = {5, 8} and index 7, the sum is 5
						' and then 13, so line K = 1 is chosen.
						ii = 0
						For K = 0 To KanDtN
							ii = ii + KansenSu(K)
							If ii > SoGrN(I) Then '管線名
								LB3.Text = KansenMei(K)
								送電線名(0) = KansenMei(K)
								LB3.Tag = SoGrN(I) : Exit For
							End If
						Next
						LB3.Text = LB3.Text & " " & Int(Dt(2, SoGrN(I))) & ",標高" & Format(TeHDt(SoGrN(I), 0), "###0.0m")
						送電線名(1) = Int(Dt(2, SoGrN(I))) & ",標高" & Format(TeHDt(SoGrN(I), 0), "###0.0m")
						If TeHDt(SoGrN(I), 1) > 0 Then
							LB3.Text = LB3.Text & ",塔高" & Format(TeHDt(SoGrN(I), 1), "###0.0m")
							送電線名(1) = 送電線名(1) & ",塔高" & Format(TeHDt(SoGrN(I), 1), "###0.0m")
						End If
						' The fraction of the tower number is shown as a branch suffix. For
						' 12.003, (0.003 * 1000 + 0.1) truncates to 3, giving "-3"; the 0.1 stops
						' a floating result such as 2.9999 from dropping to 2.
						If Int(Dt(2, SoGrN(I))) <> Dt(2, SoGrN(I)) Then
							LB3.Text = LB3.Text & "-" & Int((Dt(2, SoGrN(I)) - Int(Dt(2, SoGrN(I)))) * 1000 + 0.1)
							送電線名(1) = 送電線名(1) & "-" & Int((Dt(2, SoGrN(I)) - Int(Dt(2, SoGrN(I)))) * 1000 + 0.1)

						End If
						Exit For
					End If
				Next
			End If
			'''地中送電線
			If 地中ToolStripMenuItem.Checked And MapSiz > 4 And T_Tou > -1 Then
				For I = 0 To T_Tou
					If X1 + Xpc * 3 > (KanroDt(T_SoGrN(I), 0) + 142) And
								 X1 - Xpc * 3 < (KanroDt(T_SoGrN(I), 0) + 142) And
								 Y1 + Ypc * 3 > (KanroDt(T_SoGrN(I), 1) + 42) And
								Y1 - Ypc * 3 < (KanroDt(T_SoGrN(I), 1) + 42) Then
						ii = 0
						'''番号表示
						For K = 0 To KanDtN
							ii = ii + KanroSu(K)
							If ii > T_SoGrN(I) Then
								LB3.Text = KanroMei(K) & Int(KanroDt(T_SoGrN(I), 2))
								送電線名(0) = KanroMei(K)
								送電線名(1) = Int(KanroDt(T_SoGrN(I), 2))
								If Int(KanroDt(T_SoGrN(I), 2)) < KanroDt(T_SoGrN(I), 2) Then
									LB3.Text = LB3.Text & "-" & Int((KanroDt(T_SoGrN(I), 2) - Int(KanroDt(T_SoGrN(I), 2))) * 1000 + 0.1)
									送電線名(1) = 送電線名(1) & "-" & Int((KanroDt(T_SoGrN(I), 2) - Int(KanroDt(T_SoGrN(I), 2))) * 1000 + 0.1)
								End If
								' PosTxt is replaced with the underground point's own coordinates,
								' so LB1 shows the snapped point rather than the cursor.
								PosTxt = "E" & Format((KanroDt(T_SoGrN(I), 0) + 142.0), "0.0000") & " N" & Format((KanroDt(T_SoGrN(I), 1) + 42), "0.0000")
								Exit For
							End If
						Next
						Exit For
					End If
				Next
			End If
			'''落雷 
			If Not UALF_Men.Checked Then
				For I = 0 To RaiN
					JGS(NCsin(RaiDt(I).Dt.N), ECsin(RaiDt(I).Dt.E), Lat1, Lon1)
					If X1 + Xpc * 3 > Lon1 And X1 - Xpc * 3 < Lon1 And Y1 + Ypc * 3 > Lat1 And Y1 - Ypc * 3 < Lat1 Then
						' The stored current value carries an offset of 128, which is subtracted
						' before the kA label.
						LB3.Text = VB6.Format(CDeW(RaiDt(I).Dt.DeTm), "mm/dd hh:mm:ss") & " " & RaiDt(I).Dt.I - 128 & "kA"
						Exit For
					End If
				Next
			Else
				For I = 0 To RaiN
					JGS(UALF_Rai(I).N, UALF_Rai(I).E, Lat1, Lon1)
					If X1 + Xpc * 3 > Lon1 And X1 - Xpc * 3 < Lon1 And Y1 + Ypc * 3 > Lat1 And Y1 - Ypc * 3 < Lat1 Then
						LB3.Text = VB6.Format(CDeW(UALF_Rai(I).DeTm), "yyyy/mm/DD hh:mm:ss") & ",N" & Lat1 & "-E" & UALF_Rai(I).E & ", " & UALF_Rai(I).I & "kA,"
						LB3.Text = LB3.Text & VB6.Format(mQ(I), "#,##0mQ") & ",0-Pμs=" & UALF_Rai(I).Hakei(0) / 10 & "μS,波尾長=" & UALF_Rai(I).Hakei(1) / 10 & "μS"
						Exit For
					End If
				Next
			End If
			'''変電所      
			If Souden.Checked And SSGn >= 0 Then
				For I = 0 To SSGn
					If X1 + Xpc * 3 > (SSDt(0, SSGrN(I)) - D_Gps(0)) And
							 X1 - Xpc * 3 < (SSDt(0, SSGrN(I)) - D_Gps(0)) And
							 Y1 + Ypc * 3 > (SSDt(1, SSGrN(I)) - D_Gps(1)) And
							Y1 - Ypc * 3 < (SSDt(1, SSGrN(I)) - D_Gps(1)) Then
						LB3.Text = SSName(SSGrN(I)) : Exit For
					End If
				Next
			End If
			'標高点    
			If HPointN >= 0 Then
				For I = 0 To HPointN
					' The elevation-point displacement is applied only when the correction menu is
					' checked at MapSiz >= 6; otherwise Zdz(0)/ZDy(0) keep the zero from their
					' Dim, because locals are fresh on each call.
					If 座標位置補正データToolStripMenuItem.Checked And MapSiz >= 6 Then
						Zdz(0) = 座標補正.ZuXYZn((HDnxy(2 * HPointNo(I))), (HDnxy(1 + 2 * HPointNo(I))), ZDy(0), ZuIdx)
					End If
					If X1 + Xpc * 3 > (HDnxy(2 * HPointNo(I)) + Zdz(0)) + 142 And
									X1 - Xpc * 3 < (HDnxy(2 * HPointNo(I)) + Zdz(0)) + 142 And
									Y1 + Ypc * 3 > (HDnxy(1 + 2 * HPointNo(I)) + ZDy(0)) + 42 And
								Y1 - Ypc * 3 < (HDnxy(1 + 2 * HPointNo(I)) + ZDy(0)) + 42 Then
						LB5.Text = ""
						' The label is the point's colour entry followed by up to 40 characters of
						' its text, trimmed.
						LB3.Text = HColDT(3 * HPointNo(I)) & "," & Trim(Strings.Left(HTxtDT(HPointNo(I)).DT, 40))
						X2 = HDnxy(2 * HPointNo(I)) + 142 : Y2 = HDnxy(1 + 2 * HPointNo(I)) + 42
						Exit For
					End If
				Next
			End If
			'''WCP
			If WCP_ShN > 0 Then
				For I = 0 To WCP_ShN
					' The stored coordinates plus the per-index correction (the X offset divided
					' by 800000, the Y offset by 1200000, plus 142/42) give the displayed
					' position. The same pattern is repeated for the alarm points, pole
					' transformers, loads, arresters, earthing data and side ditches below.
					If X1 + Xpc * 3 > (WCPxy(WCP_Sh(1, I) * 2) + 座標補正.XYZ(WCP_Sh(0, I) * 2) / 800000 + 142) And
										X1 - Xpc * 3 < (WCPxy(WCP_Sh(1, I) * 2) + 座標補正.XYZ(WCP_Sh(0, I) * 2) / 800000 + 142) And
										Y1 + Ypc * 3 > (WCPxy(1 + WCP_Sh(1, I) * 2) + 座標補正.XYZ(WCP_Sh(0, I) * 2 + 1) / 1200000 + 42) And
									Y1 - Ypc * 3 < (WCPxy(1 + WCP_Sh(1, I) * 2) + 座標補正.XYZ(WCP_Sh(0, I) * 2 + 1) / 1200000 + 42) Then
						' From here on, matches are appended with ":" as a separator, so several
						' categories can appear together in LB3.
						If LB3.Text <> "" Then LB3.Text = LB3.Text & ":"
						LB3.Text = LB3.Text & WCP_PR(WCP_Sh(1, I))
						' LB5.Tag records the matched equipment index, which the moved-position
						' readout at the end uses to look up its XYZ offsets.
						LB5.Text = "N" & WCP_Sh(0, I) : LB5.Tag = WCP_Sh(0, I)
						X2 = WCPxy(WCP_Sh(1, I) * 2) + 142 : Y2 = WCPxy(1 + WCP_Sh(1, I) * 2) + 42
						Exit For
					End If
				Next
			End If
			'''警報点    
			If Kei_ShN > 0 Then
				For I = 0 To Kei_ShN
					If X1 + Xpc * 3 > (Keixy(Kei_Sh(1, I) * 2) + 座標補正.XYZ(Kei_Sh(0, I) * 2) / 800000 + 142) And
						X1 - Xpc * 3 < (Keixy(Kei_Sh(1, I) * 2) + 座標補正.XYZ(Kei_Sh(0, I) * 2) / 800000 + 142) And
						Y1 + Ypc * 3 > (Keixy(1 + Kei_Sh(1, I) * 2) + 座標補正.XYZ(Kei_Sh(0, I) * 2 + 1) / 1200000 + 42) And
						Y1 - Ypc * 3 < (Keixy(1 + Kei_Sh(1, I) * 2) + 座標補正.XYZ(Kei_Sh(0, I) * 2 + 1) / 1200000 + 42) Then
						If LB3.Text <> "" Then LB3.Text = LB3.Text & ":"
						LB3.Text = LB3.Text & Kei_PR(Kei_Sh(1, I))
						X2 = Keixy(Kei_Sh(1, I) * 2) + 142 : Y2 = Keixy(1 + Kei_Sh(1, I) * 2) + 42
						Exit For
					End If
				Next
			End If
			'''柱上変圧器
			If SVRHyN > 0 Then
				For I = 0 To SVRHyN - 1
					' This test shifts the cursor by 10 px left and 6 px down before converting to
					' map units, so the hit box is offset from the pointer.
					If (XE + (X - 10 - MapSizX / 2) * Xpc + Xpc * 3) > ((SVRxy(2 * SVRHyNo(1, I))) + 座標補正.XYZ(SVRHyNo(0, I) * 2) / 800000 + 142) And
						(XE + (X - 10 - MapSizX / 2) * Xpc - Xpc * 3) < ((SVRxy(2 * SVRHyNo(1, I))) + 座標補正.XYZ(SVRHyNo(0, I) * 2) / 800000 + 142) And
						YN - (Y + 6 - MapSizY / 2) * Ypc + Ypc * 3 > (SVRxy(1 + 2 * SVRHyNo(1, I)) + 座標補正.XYZ(SVRHyNo(0, I) * 2 + 1) / 1200000 + 42) And
						YN - (Y + 6 - MapSizY / 2) * Ypc - Ypc * 3 < (SVRxy(1 + 2 * SVRHyNo(1, I)) + 座標補正.XYZ(SVRHyNo(0, I) * 2 + 1) / 1200000 + 42) Then
						If LB3.Text <> "" Then LB3.Text = LB3.Text & ":"
						If S_Kbn(SVRHyNo(1, I)) = 1 Then
							LB3.Text = LB3.Text & S_Syu(SVRHyNo(1, I)) & S_No(SVRHyNo(1, I)) & " " & SVRYo(SVRHyNo(1, I))
						Else
							LB3.Text = LB3.Text & S_Syu(SVRHyNo(1, I)) & " " & SVRYo(SVRHyNo(1, I))
						End If
						LB5.Text = ""
						LB3.Text = LB3.Text & "kVA,"
						LB3.Text = LB3.Text & "F" & SVRFedNo(SVRHyNo(1, I))
						X2 = (SVRxy(2 * SVRHyNo(1, I))) + 142 : Y2 = SVRxy(1 + 2 * SVRHyNo(1, I)) + 42
						Exit For
					End If
				Next
			End If
			'''開閉器
			If HigikoN >= 0 Then
				' The even entries of ac are "off" labels and the odd entries are "on" labels,
				' with the manual variants at 4 to 7; the index is computed below.
				ac(0) = "切" : ac(1) = "入"
				ac(2) = "切" : ac(3) = "入" : ac(4) = "手切" : ac(5) = "手入"
				ac(6) = "手切" : ac(7) = "手入"
				For I = 0 To HigikoN
					' Switches are tested in screen pixels (hiGrN rows 2 and 3) within ±5 px, not
					' in map coordinates.
					If hiGrN(2, I) + 5 > X And hiGrN(2, I) - 5 < X And
										hiGrN(3, I) + 5 > Y And hiGrN(3, I) - 5 < Y Then
						If LB3.Text <> "" Then LB3.Text = LB3.Text & ":"
						LB3.Text = LB3.Text & 開閉器No(hiGrN(0, I))
						' The current rating is the hundreds digit of KaiYRY: for 1234, 1234 \ 100
						' = 12, Mod 10 = 2, giving "200A".
						LB3.Text = LB3.Text & "," & (KaiYRY(hiGrN(0, I)) \ 100 Mod 10) * 100 & "A"
						' The index is ((KaiYRY Mod 10) And 2) + KaiJotai, masked with And 7. For
						' example, KaiYRY = 1234 gives 4 And 2 = 0; with KaiJotai = 5 this is
						' ac(5).
						LB3.Text = LB3.Text & "," & ac((KaiYRY(hiGrN(0, I)) Mod 10 And 2) + KaiJotai(hiGrN(0, I)) And 7) & ",F" & KaiFedNo(hiGrN(0, I))
						X2 = Kaixy(2 * hiGrN(0, I)) + 142 : Y2 = Kaixy(1 + 2 * hiGrN(0, I)) + 42
						LB5.Tag = hiGrN(4, I)                    '''管路情報
						' The last four characters of the switch number are offered in
						' TextBox4.Tag only while TextBox4 has focus, the feeder matches TextBox3
						' and the switch state is even.
						If TextBox4.Focused And KaiFedNo(hiGrN(0, I)) = Val(TextBox3.Text) And KaiJotai(hiGrN(0, I)) Mod 2 = 0 Then
							TextBox4.Tag = Strings.Right(開閉器No(hiGrN(0, I)), 4)
						Else
							TextBox4.Tag = ""
						End If

						Exit For
					End If
				Next
			End If
			' LB1 is cleared once the description is longer than 20 characters, so that it has
			' room.
			If Len(LB3.Text) > 20 Then LB1.Text = ""
			'''変圧器情報
			If TrHyN >= 0 Then
				For I = 0 To TrHyN
					' Zdx fills ZDy(0) and returns the X displacement for this transformer's
					' index, and both are added to the stored position before the ±3 test.
					Zdz(0) = 座標補正.Zdx(ZDy(0), HiTrHN(0, I))
					If X1 + Xpc * 3 > (Trxy(2 * HiTrHN(1, I)) + Zdz(0)) + 142 And
											X1 - Xpc * 3 < (Trxy(2 * HiTrHN(1, I)) + Zdz(0)) + 142 And
											Y1 + Ypc * 3 > (Trxy(1 + 2 * HiTrHN(1, I)) + ZDy(0)) + 42 And
										Y1 - Ypc * 3 < (Trxy(1 + 2 * HiTrHN(1, I)) + ZDy(0)) + 42 Then
						If LB3.Text <> "" Then LB3.Text = LB3.Text & ":"
						' Capacities are stored ×10 (305 shows as 30.5). The second capacity is
						' listed only when it is positive.
						LB3.Text = LB3.Text & TrYo(2 * HiTrHN(1, I)) / 10
						If TrYo(1 + 2 * HiTrHN(1, I)) > 0 Then
							LB3.Text = LB3.Text & "/" & TrYo(1 + 2 * HiTrHN(1, I)) / 10
						End If
						' The tap voltage is 6000 + 150 × TrTap, so TrTap = 2 gives 6300V. Build
						' years are shown Mod 100 as two digits (1987 → "87"), or "--" when zero.
						LB3.Text = LB3.Text & "kVA," & TrTap(HiTrHN(1, I)) * 150 + 6000 & "V"
						LB3.Text = LB3.Text & ",F" & TrFedNo(HiTrHN(1, I))
						If TrSeiz(2 * HiTrHN(1, I)) = 0 Then
							LB3.Text = LB3.Text & ",--"
						Else
							LB3.Text = LB3.Text & "," & Format(TrSeiz(2 * HiTrHN(1, I)) Mod 100, "00")
						End If
						If TrYo(1 + 2 * HiTrHN(1, I)) > 0 Then
							If TrSeiz(1 + 2 * HiTrHN(1, I)) = 0 Then
								LB3.Text = LB3.Text & "/--"
							Else
								LB3.Text = LB3.Text & "/" & Format(TrSeiz(1 + 2 * HiTrHN(1, I)) Mod 100, "00")
							End If
						End If
						If TrKanri(1 + 2 * HiTrHN(1, I)) > 0 Or TrKanri(0 + 2 * HiTrHN(1, I)) > 0 Then
							LB3.Text = LB3.Text & ",Tr管理No:"
							If TrKanri(0 + 2 * HiTrHN(1, I)) > 0 Then
								LB3.Text = LB3.Text & TrKanri(0 + 2 * HiTrHN(1, I))
							Else
								LB3.Text = LB3.Text & "--"
							End If
							If TrKanri(1 + 2 * HiTrHN(1, I)) > 0 Then
								LB3.Text = LB3.Text & "/" & TrKanri(1 + 2 * HiTrHN(1, I))
							Else
								LB3.Text = LB3.Text & "/--"
							End If
							' When either management number is set, LB3.Tag holds both numbers
							' joined by "/".
							LB3.Tag = TrKanri(0 + 2 * HiTrHN(1, I)) & "/" & TrKanri(1 + 2 * HiTrHN(1, I))
						End If
						X2 = Trxy(2 * HiTrHN(1, I)) + 142 : Y2 = Trxy(1 + 2 * HiTrHN(1, I)) + 42
						Exit For
					End If
				Next
			End If
			If Len(LB3.Text) > 20 Then LB1.Text = ""
			If FukaHyN >= 0 Then
				For I = 0 To FukaHyN
					If X1 + Xpc * 3 > (FkDnxy(2 * FukaHN(1, I)) + 座標補正.XYZ(FukaHN(0, I) * 2) / 800000 + 142) And
						X1 - Xpc * 3 < (FkDnxy(2 * FukaHN(1, I)) + 座標補正.XYZ(FukaHN(0, I) * 2) / 800000 + 142) And
						Y1 + Ypc * 3 > (FkDnxy(1 + 2 * FukaHN(1, I)) + 座標補正.XYZ(FukaHN(0, I) * 2 + 1) / 1200000 + 42) And
						Y1 - Ypc * 3 < (FkDnxy(1 + 2 * FukaHN(1, I)) + 座標補正.XYZ(FukaHN(0, I) * 2 + 1) / 1200000 + 42) Then
						If LB3.Text <> "" Then LB3.Text = LB3.Text & ":"
						' The feeder number keeps its last six digits, and the household count is
						' shown as an absolute value.
						LB3.Text = LB3.Text & FkFedNo(FukaHN(1, I)) Mod 1000000 & ", " & FkLYou(FukaHN(1, I)) & "A, " &
							 Abs(FkKosuu(1 + 2 * FukaHN(1, I))) & "戸, " & SityosonCD(Sityoson(FukaHN(1, I)))
						LB5.Text = ""
						LB5.Tag = FukaHN(0, I)                      '''管路情報
						X2 = FkDnxy(2 * FukaHN(1, I)) + 142 : Y2 = FkDnxy(1 + 2 * FukaHN(1, I)) + 42
						Exit For
					End If
				Next
			End If
			'''アレスタ
			If ArHyN > 0 Then
				' This loop has no Exit For, so every arrester in the box is appended, and the
				' last one sets X2/Y2 and LB5.Tag.
				For I = 0 To ArHyN
					If ((X1 + Xpc * 3) > (Arxy(2 * HiArHN(1, I)) + 座標補正.XYZ(HiArHN(0, I) * 2) / 800000 + 142) And
						(X1 - Xpc * 3) < (Arxy(2 * HiArHN(1, I)) + 座標補正.XYZ(HiArHN(0, I) * 2) / 800000 + 142) And
						Y1 + Ypc * 3 > (Arxy(1 + 2 * HiArHN(1, I)) + 座標補正.XYZ(HiArHN(0, I) * 2 + 1) / 1200000 + 42) And
						Y1 - Ypc * 3 < (Arxy(1 + 2 * HiArHN(1, I)) + 座標補正.XYZ(HiArHN(0, I) * 2 + 1) / 1200000 + 42)) Then
						If LB3.Text <> "" Then LB3.Text = LB3.Text & ":"
						' Arshy \ 64 is the feeder, and the low five bits are equipment flags. For
						' example, 197 = 3×64 + 4 + 1 gives "F03:Ar CF ".
						LB3.Text = LB3.Text & "F" & Format(Arshy(HiArHN(1, I)) \ 64, "00:")
						If (Arshy(HiArHN(1, I)) And 1) = 1 Then LB3.Text = LB3.Text & "Ar "
						If (Arshy(HiArHN(1, I)) And 2) = 2 Then LB3.Text = LB3.Text & "GA "
						If (Arshy(HiArHN(1, I)) And 4) = 4 Then LB3.Text = LB3.Text & "CF "
						If (Arshy(HiArHN(1, I)) And 8) = 8 Then LB3.Text = LB3.Text & "耐雷SW "
						If (Arshy(HiArHN(1, I)) And 16) = 16 Then LB3.Text = LB3.Text & "耐雷SOG "
						X2 = Arxy(2 * HiArHN(1, I)) + 142 : Y2 = Arxy(1 + 2 * HiArHN(1, I)) + 42
						LB5.Tag = HiArHN(0, I)                      '''管路情報
					End If
				Next
			End If
			If SelEDtN > 0 Then
				For I = 0 To SelEDtN
					If (X1 + Xpc * 3) > (EDt(SelEDt(1, I)).X + 座標補正.XYZ(SelEDt(0, I) * 2) / 800000 + 142) And
								(X1 - Xpc * 3) < (EDt(SelEDt(1, I)).X + 座標補正.XYZ(SelEDt(0, I) * 2) / 800000 + 142) And
								Y1 + Ypc * 3 > (EDt(SelEDt(1, I)).Y + 座標補正.XYZ(SelEDt(0, I) * 2 + 1) / 1200000 + 42) And
								Y1 - Ypc * 3 < (EDt(SelEDt(1, I)).Y + 座標補正.XYZ(SelEDt(0, I) * 2 + 1) / 1200000 + 42) Then
						If LB3.Text <> "" Then LB3.Text = LB3.Text & ":"
						' Bit 4 of Syu selects between the two type labels, and bits 0 and 1 pick
						' one of Z, A, B or D.
						If (EDt(SelEDt(1, I)).Syu And 4) = 0 Then LB3.Text = LB3.Text & " 単" Else LB3.Text = LB3.Text & " 共"
						LB3.Text = LB3.Text & Mid("ZABD", (EDt(SelEDt(1, I)).Syu And 3) + 1, 1)
						LB3.Text = LB3.Text & EDt(SelEDt(1, I)).R0 & "/" & EDt(SelEDt(1, I)).R1 & "Ω"
						Dim Setsjun As Short
						' Syu bits 3 to 7, divided by 8, give a letter prefix: a value of 8 gives
						' 1, which is Chr(65) = "A".
						If (EDt(SelEDt(1, I)).Syu And &HF8) > 0 Then
							LB3.Text = LB3.Text & Chr(64 + ((EDt(SelEDt(1, I)).Syu And &HF8) \ 8)) & "-"
						End If

						' Each set bit 0 to 5 of Setu adds the matching letter of "PLTKAE", in bit
						' order.
						For Setsjun = 0 To 5
							If (EDt(SelEDt(1, I)).Setu And 2 ^ Setsjun) > 0 Then LB3.Text = LB3.Text _
									 & Mid("PLTKAE", Setsjun + 1, 1)
						Next
						X2 = EDt(SelEDt(1, I)).X + 142 : Y2 = EDt(SelEDt(1, I)).Y + 42
						LB5.Tag = SelEDt(0, I) '管路情報
					End If
				Next
			End If
			'''側溝
			If Sis_ShN > 0 Then
				For I = 0 To Sis_ShN
					If X1 + Xpc * 3 > (SisenXY(2 * Sis_Sh(1, I)) + 座標補正.XYZ(Sis_Sh(0, I) * 2) / 800000 + 142) And
								 X1 - Xpc * 3 < (SisenXY(2 * Sis_Sh(1, I)) + 座標補正.XYZ(Sis_Sh(0, I) * 2) / 800000 + 142) And
								 Y1 + Ypc * 3 > (SisenXY(1 + 2 * Sis_Sh(1, I)) + 座標補正.XYZ(Sis_Sh(0, I) * 2 + 1) / 1200000 + 42) And
								Y1 - Ypc * 3 < (SisenXY(1 + 2 * Sis_Sh(1, I)) + 座標補正.XYZ(Sis_Sh(0, I) * 2 + 1) / 1200000 + 42) Then
						' Only side ditches whose type (SisenT \ &H20) is 3 or more are described;
						' 3 to 7 map to the five size labels.
						If SisenT(Sis_Sh(1, I)) \ &H20 >= 3 Then
							If LB3.Text <> "" Then LB3.Text = LB3.Text & ":"
							If SisenT(Sis_Sh(1, I)) \ &H20 = 3 Then
								LB3.Text = LB3.Text & "弓1.5 "
							ElseIf SisenT(Sis_Sh(1, I)) \ &H20 = 4 Then
								LB3.Text = LB3.Text & "弓1.8 "
							ElseIf SisenT(Sis_Sh(1, I)) \ &H20 = 5 Then
								LB3.Text = LB3.Text & "弓2.0 "
							ElseIf SisenT(Sis_Sh(1, I)) \ &H20 = 6 Then
								LB3.Text = LB3.Text & "弓2.5 "
							ElseIf SisenT(Sis_Sh(1, I)) \ &H20 = 7 Then
								LB3.Text = LB3.Text & "弓>=3.0 "
							End If
							X2 = SisenXY(2 * Sis_Sh(1, I)) + 142 : Y2 = SisenXY(1 + 2 * Sis_Sh(1, I)) + 42
							LB5.Tag = Sis_Sh(0, I)                      '''管路情報
						End If
					End If
				Next
			End If
			If HiMHn > 0 Then
				For I = 0 To HiMHn
					' Manholes use a wider ±7 box and overwrite LB3; a negative No prints "MH-"
					' with its absolute value, and any other No prints "HH-".
					If X1 + Xpc * 7 > (MH((HiMH(I))).X + 142) And
							 X1 - Xpc * 7 < (MH((HiMH(I))).X + 142) And
							 Y1 + Ypc * 7 > (MH((HiMH(I))).Y + 42) And
							 Y1 - Ypc * 7 < (MH((HiMH(I))).Y + 42) Then
						If MH((HiMH(I))).No < 0 Then
							LB3.Text = "MH-" & Abs(MH((HiMH(I))).No)
						Else
							LB3.Text = "HH-" & MH((HiMH(I))).No
						End If
					End If
				Next
			End If

			' At this point LB2 still holds the location name from the previous move, because it
			' is recalculated only near the end of this branch.
			If Len(LB3.Text) > 1 Then
				If InStr(LB3.Text, "標高") > 0 Then
					ToolTip1.SetToolTip(Picture1, LB3.Text)
				Else
					ToolTip1.SetToolTip(Picture1, LB2.Text & " " & LB3.Text)
				End If
			End If
			' Text longer than 50 characters is cut to 60 and LB1 is cleared.
			If Len(LB3.Text) > 50 Then LB1.Text = "" : LB3.Text = Mid(LB3.Text, 1, 60)
			'''"High"
			Dim HiLoN As Short
			' High- and low-voltage spans are searched only when no other feature was found. Each
			' span stores two endpoints with a stride of 4 in Dnxy/Loxy, and either end can match
			' and snap X2/Y2.
			If HiWN > 0 And LB3.Text = "" And Hih.Checked Then
				For I = 0 To HiWN
					Zdz(0) = 座標補正.Zdx(ZDy(0), Math.Abs(HiWnP(0, I))) 'Z変位補正
					Zdz(1) = 座標補正.Zdx(ZDy(1), Math.Abs(HiWnP(1, I))) 'Z変位補正
					If X1 + Xpc * 3 > Dnxy(4 * HiWnP(2, I)) + Zdz(0) + 142 And X1 - Xpc * 3 < Dnxy(4 * HiWnP(2, I)) + Zdz(0) + 142 And
							Y1 + Ypc * 3 > Dnxy(1 + 4 * HiWnP(2, I)) + ZDy(0) + 42 And Y1 - Ypc * 3 < Dnxy(1 + 4 * HiWnP(2, I)) + ZDy(0) + 42 Then
						X2 = Dnxy(4 * HiWnP(2, I)) + 142 : Y2 = Dnxy(1 + 4 * HiWnP(2, I)) + 42
						HiLoN = 1 : LB5.Tag = Math.Abs(HiWnP(0, I)) : Exit For
					ElseIf X1 + Xpc * 3 > Dnxy(2 + 4 * HiWnP(2, I)) + Zdz(1) + 142 And X1 - Xpc * 3 < Dnxy(2 + 4 * HiWnP(2, I)) + Zdz(1) + 142 And
						Y1 + Ypc * 3 > Dnxy(3 + 4 * HiWnP(2, I)) + ZDy(1) + 42 And Y1 - Ypc * 3 < Dnxy(3 + 4 * HiWnP(2, I)) + ZDy(1) + 42 Then
						X2 = Dnxy(2 + 4 * HiWnP(2, I)) + 142 : Y2 = Dnxy(3 + 4 * HiWnP(2, I)) + 42
						LB5.Tag = Math.Abs(HiWnP(1, I))
						HiLoN = 1 : Exit For
					End If
				Next
			End If
			'"Low"
			If LoWN > 0 And LB3.Text = "" And HiLo.Checked Then
				For I = 0 To LoWN
					Zdz(0) = 座標補正.Zdx(ZDy(0), Math.Abs(LoWnP(0, I))) 'Z変位補正
					Zdz(1) = 座標補正.Zdx(ZDy(1), Math.Abs(LoWnP(1, I))) 'Z変位補正
					If X1 + Xpc * 3 > Loxy(4 * LoWnP(2, I)) + Zdz(0) + 142 And X1 - Xpc * 3 < Loxy(4 * LoWnP(2, I)) + Zdz(0) + 142 And
							Y1 + Ypc * 3 > Loxy(1 + 4 * LoWnP(2, I)) + ZDy(0) + 42 And Y1 - Ypc * 3 < Loxy(1 + 4 * LoWnP(2, I)) + ZDy(0) + 42 Then
						X2 = Loxy(4 * LoWnP(2, I)) + 142 : Y2 = Loxy(1 + 4 * LoWnP(2, I)) + 42
						HiLoN = 1 : Exit For
					ElseIf X1 + Xpc * 3 > Loxy(2 + 4 * LoWnP(2, I)) + 142 And X1 - Xpc * 3 < Loxy(2 + 4 * LoWnP(2, I)) + 142 And
						Y1 + Ypc * 3 > Loxy(3 + 4 * LoWnP(2, I)) + 42 And Y1 - Ypc * 3 < Loxy(3 + 4 * LoWnP(2, I)) + 42 Then
						X2 = Loxy(2 + 4 * LoWnP(2, I)) + 142 : Y2 = Loxy(3 + 4 * LoWnP(2, I)) + 42
						HiLoN = 1
						Exit For
					End If
				Next
			End If
			'字数制限 
			If System.Text.Encoding.Default.GetByteCount(LB3.Text) > 80 Then LB4.Visible = False : LB1.Visible = False Else LB4.Visible = True : LB1.Visible = True
			'画像情報  
			If PotoURLPN > 0 And (Poto.Checked Or 設備画像.Checked) Then
				For I = 0 To (PotoURLPN - 1)
					If X2 - 142 + Xpc * 9 > (PotoURLDT(PotoURLPI(I)).x) And
							 X2 - 142 - Xpc * 9 < (PotoURLDT(PotoURLPI(I)).x) And
							 Y2 - 42 + Ypc * 9 > (PotoURLDT(PotoURLPI(I)).y) And
							 Y2 - 42 - Ypc * 9 < (PotoURLDT(PotoURLPI(I)).y) Then
						If 設備画像.Checked Then
							ToolTip1.SetToolTip(Picture1, S36Day(PotoURLDT(PotoURLPI(I)).URL, 1))
						Else
							ToolTip1.SetToolTip(Picture1, PotoURLDT(PotoURLPI(I)).URL)
						End If
						' ToolTip1.Tag keeps the matched photo index; -1, set earlier, means that
						' none matched.
						ToolTip1.Tag = PotoURLPI(I)
					End If
				Next
			End If
			'''"Fusn.dat" 
			If FusnPN > 0 Then
				For I = 0 To (FusnPN - 1)
					If X2 - 142 + Xpc * 9 > (FusnDt(FusnPI(I)).x) And
							 X2 - 142 - Xpc * 9 < (FusnDt(FusnPI(I)).x) And
							 Y2 - 42 + Ypc * 9 > (FusnDt(FusnPI(I)).y) And
							 Y2 - 42 - Ypc * 9 < (FusnDt(FusnPI(I)).y) Then
						ToolTip1.SetToolTip(Picture1, FusnDt(FusnPI(I)).Msg)
						LB3.Text = (FusnDt(FusnPI(I)).Msg)

					End If
				Next
			End If
			'''GPS記録データ
			If Kml_N > 0 Then
				Dim MinHei As Integer
				MinHei = Kml_N - 1
				For I = 0 To (MinHei)
					If X2 - 142 + Xpc * 2 > (Kml_XY(I).x - D_Gps(0)) And
							 X2 - 142 - Xpc * 2 < (Kml_XY(I).x - D_Gps(0)) And
							 Y2 - 42 + Ypc * 2 > (Kml_XY(I).y - D_Gps(1)) And
							 Y2 - 42 - Ypc * 2 < (Kml_XY(I).y - D_Gps(1)) Then
						LB3.Text = ""
						If Year(Kml_XY(0).T) > 1 Then LB3.Text = VB6.Format(Kml_XY(I).T + 記録時差, "YY/MM/DD HH:MM:SS")
						If Kml_XY(I).S > 0 Then
							LB3.Text = LB3.Text & "RecTime=" & Rec_Tim(Kml_XY(I).S) & "秒" & Kml_XY(I).H & "m"
						Else
							LB3.Text = LB3.Text & Kml_XY(I).H & "m"
						End If
						ToolTip1.SetToolTip(Picture1, LB3.Text)
					End If
				Next
			End If
			' LB1 shows the cursor or snapped coordinates only while LB3 is short enough to leave
			' room.
			If Len(LB3.Text) < 50 Then LB1.Text = PosTxt
			LB2.Text = DentyuNo(X2, Y2)
			' When the selected index has XYZ offsets of at least 1 in both X and Y, LB5 shows the
			' location at the corrected position, scaled by 800000/1200000. A text containing "/"
			' is left as it is.
			If LB5.Tag > 0 AndAlso Math.Abs(座標補正.XYZ(LB5.Tag * 2)) >= 1 And Math.Abs(座標補正.XYZ(LB5.Tag * 2 + 1)) >= 1 Then
				LB5.Text = "移動位置" & DentyuNo(X2 + 座標補正.XYZ(LB5.Tag * 2) / 800000, Y2 + 座標補正.XYZ(LB5.Tag * 2 + 1) / 1200000)
			ElseIf InStr(LB5.Text, "/") = 0 Then
				LB5.Text = ""
			End If
			' Recording the handled position lets the next event at the same pixel return early.
			w = X : ab = Y
			If HiLoN = 1 Then ToolTip1.SetToolTip(Picture1, LB2.Text)
			Exit Sub
		ElseIf Button > 1 Then
			Picture1.Cursor = System.Windows.Forms.Cursors.Help
			If Line2.X2 = X And Line2.Y2 = Y Then Exit Sub
			Line2.X2 = X : Line2.Y2 = Y : Line2.Visible = True
			LB3.Text = Format(Math.Sqrt(((Mx - X) * Xpc * 111.11 * Math.Cos(MyN * 3.14159265358979 / 180)) ^ 2 + ((My_Renamed - Y) * Ypc * 111.11) ^ 2), "0.000") & "km"
			With Label5(199)
				.Top = CInt(Y - 13) : .Left = CInt(X + 5)
				.Text = LB3.Text
				.Visible = True
			End With
			Line2_Vew()
			' With Shift held and Frame18 shown, the separate X and Y components are written in
			' metres (×1000), and X is given with the opposite sign to Mx − X.
			If Shift = 1 And Frame18.Visible Then
				DxIn.Text = Format(-(Mx - X) * Xpc * 111.11 * Math.Cos(MyN * 3.14159265358979 / 180) * 1000, "#0.0")
				DyIn.Text = Format((My_Renamed - Y) * Ypc * 111.11 * 1000, "#0.0")
			End If
			GoTo Ex
		End If

		' This re-layout is reached only by left-button moves that did not exit earlier, such as
		' the balloon drag.
		PictureBox1.Left = Me.Width / 2 - 80 - Panel1.Left
		PictureBox1.Top = Me.Height - 60 - Panel1.Top
		PictureBox2.Left = Me.Width / 2 - 80 - Panel1.Left
		PictureBox2.Top = Me.Height - 60 - Panel1.Top

		Label17.Left = Me.Width - 200 - Label17.Width - Panel1.Left
		Label17.Top = Me.Height - 50 - Panel1.Top
' The common end for modes that change overlays: the control is repainted first, and then each Vew
' routine redraws its overlay.
Ex:

		Picture1.Refresh()
		Shape1_Vew()
		Shape2_Vew()
		Shape3_Vew()
		Line3_Vew()
		Line2_Vew()
		Shape4_Vew()
	End Sub


End Class
