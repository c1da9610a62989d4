' Draws a mosaic of map tiles centred on a position into Pic's background image, reading tiles
' from a network share or a local folder and downloading missing ones from the web tile service.
' Some cases are handed entirely to 国土地理院Map. Otherwise a first pass writes hidden batch files
' that copy share tiles to the local folder column by column, or downloads fresh tiles in update
' mode. A second pass loads each tile, with short retries while the copies finish, and draws it.
' The drawn tile range is saved in O_G3D, O_z, O_x and O_Y so the next call can skip tiles that
' are already on screen.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Google
	''' <summary>
	''' Pic receives the finished image as its BackgroundImage. E0 and N0 are the east and north
	''' coordinates that lX and lY convert to tile coordinates, and Z is the zoom level.
	''' </summary>
	Sub 国土地理院Map_copy(ByRef Pic As Object, ByRef E0 As Double, ByRef N0 As Double, ByVal Z As Short)
		' Delegates the whole job to 国土地理院Map when 全社外 is 1, when the command line is "-G" or
		' contains "F", for layer 13, when N0 is below 41, or when either map menu option is
		' checked; only the remaining cases use the batch-copy path.
		If 全社外 = 1 Then
			国土地理院Map(Pic, E0, N0, Z)
		ElseIf CommandL = "-G" Or VB.InStr(CommandL, "F") > 0 Or GR3D = 13 Or N0 < 41 Or Form2.地図マルチダウンロード.Checked Or Form2.地図更新ToolStripMenuItem.Checked Then
			国土地理院Map(Pic, E0, N0, Z)
		Else


			Dim GAdr(2) As String
			Dim x, Y As Short
			Dim Fn As Boolean
			Dim Fx As Boolean
			Dim Pic1 As System.Drawing.Image
			Dim Pos(1) As Short, Pos1(1) As Short
			If 全社外 < 1 Then SVDir = "\\10.127.252.69\map\F"
			' Cycles 0 to 9 so that each call's batch files get a different suffix from those of
			' the previous nine calls.
			FNo = (FNo + 1) Mod 10

			Form2.Cursor = Cursors.WaitCursor

			Dim Ex0 As Double
			Dim Ny0 As Double
			' The D_Gps offset applies only to tile placement; the region tests for layers 20 and
			' 21 below still use the raw E0 and N0.
			Ex0 = E0 + D_Gps(0)
			Ny0 = N0 + D_Gps(1)

			' For layer 12 at zoom 18, tiles are drawn at zoom 17 and the centre is enlarged at
			' the end. Resetting O_z to 0 makes the previous-range test fail, so every tile is
			' redrawn.
			If GR3D = 12 And Z = 18 Then
				Fn = True
				Z = 17
				O_z = 0
				'    国交プチ
			End If

			Dim Mp_x, MP_Y, BX, BY As Double
			Dim TileDir As String
			Dim Fdir As Boolean
			Dim Tsize As Short = 256

			Dim wkingx(0 To 1), wkingY(0 To 1) As Double

			' Mp_x and MP_Y are fractional tile indices, and BX and BY are the offsets inside the
			' centre tile.
			Mp_x = lX(Ex0, Z)
			MP_Y = lY(Ny0, Z)
			BX = Mp_x - Int(Mp_x)
			BY = MP_Y - Int(MP_Y)
			' Relative tile range needed to cover the view. For example, with MapSizX 1024 and BX
			' 0.25: Pos1(0) = -((512-64)\256+1) = -2 and Pos1(1) = (512-192)\256+1 = 2. Column -2
			' is drawn at x -64, and column 2 ends at x 1216, which covers 0 to 1024.
			Pos1(0) = ((MapSizX / 2 - Tsize * BX) \ Tsize + 1) * -1
			Pos1(1) = (MapSizX / 2 - Tsize * (1 - BX)) \ Tsize + 1
			Pos(0) = ((MapSizY / 2 - Tsize * BY) \ Tsize + 1) * -1
			Pos(1) = (MapSizY / 2 - Tsize * (1 - BY)) \ Tsize + 1

			' Both overlay requests receive the 256-pixel range at the original zoom, before the
			' G4x branch changes it.
			If GR3D >= 4 And 地番_Type > 0 And Z > 16 Then
				地番図要求(Pos(0), Pos(1), Pos1(0), Pos1(1), Z, Mp_x, MP_Y)
			End If

			If GR3D >= 4 And Form2.重ね合わせ.Checked And Z < 19 Then
				地理院要求(Pos(0), Pos(1), Pos1(0), Pos1(1), Z, Mp_x, MP_Y)
			End If
			' 512-pixel tiles cover the same area as 256-pixel tiles one zoom level higher, so Z
			' is lowered and the range is recomputed with the new size.
			If G4x Then
				Tsize = 512
				Z = Z - 1
				TileDir = "\\10.127.252.69\map\F" & GR3D - 4
				Mp_x = lX(Ex0, Z)
				MP_Y = lY(Ny0, Z)
				BX = Mp_x - Int(Mp_x)
				BY = MP_Y - Int(MP_Y)
				Pos1(0) = ((MapSizX / 2 - Tsize * BX) \ Tsize + 1) * -1
				Pos1(1) = (MapSizX / 2 - Tsize * (1 - BX)) \ Tsize + 1
				Pos(0) = ((MapSizY / 2 - Tsize * BY) \ Tsize + 1) * -1
				Pos(1) = (MapSizY / 2 - Tsize * (1 - BY)) \ Tsize + 1
				Form2.TimLoop(1000)
			Else
				Tsize = 256
				TileDir = "\\10.127.252.69\map\JPMap" & GR3D - 8
				If GR3D = 20 Then TileDir = "\\10.127.252.69\map\JPMap9"
				If GR3D = 21 Then TileDir = "\\10.127.252.69\map\JPMap9\9_11"
			End If

			' Chooses the URL prefix and file extension for each layer. Layers 10, 11, 12, 20 and
			' 21 leave early, with the cursor restored, at zoom levels they do not serve. For
			' layers 20 and 21 this choice is replaced tile by tile below.
			Select Case GR3D
				Case 8
					GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/std/"
					GAdr(1) = ".png"
				Case 9
					If Z >= 12 Then
						GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/pale/"
						GAdr(1) = ".png"
					Else
						GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/blank/"
						GAdr(1) = ".png"
					End If
				Case 10
					GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/relief/"
					GAdr(1) = ".png"
					If Z > 15 Then Form2.Cursor = Cursors.Default : Exit Sub
					If Z < 5 Then
						GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/demgm_png/"
						GAdr(1) = ".png"
					End If
				Case 11
					GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/seamlessphoto/"
					GAdr(1) = ".jpg"
					If Z > 18 Then Form2.Cursor = Cursors.Default : Exit Sub
				Case 12
					GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/gazo1/"
					GAdr(1) = ".jpg"
					If Z > 17 Or Z < 13 Then Form2.Cursor = Cursors.Default : Exit Sub
				Case 20
					If E0 > 141.982 Or N0 > 42.78 Then
						GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsuma_0906do/"
					Else
						GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumachiku_0906do/"
					End If
					GAdr(1) = ".png"
					If Z > 18 Or Z < 12 Then Form2.Cursor = Cursors.Default : Exit Sub
				Case 21
					If E0 > 141.778 And E0 < 141.994 And N0 > 42.717 And N0 < 42.95 Then
						GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_abira_0911do/"
						GAdr(1) = ".png"
					Else
						If E0 < 141.8 Then
							GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumaseibu_0911do/"
							GAdr(1) = ".png"
						Else
							GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumatoubu_0911do/"
							GAdr(1) = ".png"
						End If
					End If
					If Z > 18 Or Z < 12 Then Form2.Cursor = Cursors.Default : Exit Sub
			End Select


			Form2.Picture4.Height = MapSizY
			Form2.Picture4.Width = MapSizX
			' Picture4 is a scratch canvas that starts from Pic's current background, so tiles
			' skipped below keep the pixels they already had.
			Form2.Picture4.Image = Pic.BackgroundImage

			Dim g1 As Graphics
			g1 = Form2.AutoGraphics(Form2.Picture4)

			Dim BDir1, BDir2 As String
			Dim PN As String
			If GR3D = 20 Then TileDir = "\\10.127.252.69\map\JPMap9"
			If GR3D = 21 Then TileDir = "\\10.127.252.69\map\JPMap9\9_11"
			' File 48 collects delete commands for the local copies. File 49 is a per-column copy
			' batch, and file 50 (Gmcopy) copies downloaded tiles back to the share.
			FileOpen(48, MyDir & "\Mp_del" & FNo & ".bat", OpenMode.Output)
			For x = Pos1(0) To Pos1(1)
				wkingx(0) = MapX(Int(Mp_x) + x, Z)
				wkingx(1) = MapX(Int(Mp_x) + x + 1, Z)
				Fx = (Dir(TileDir & "\Z" & Z & "\X" & Int(Mp_x) + x, vbDirectory) <> "")
				' No batch is written for the first column, because the second pass reads that
				' column straight from the share.
				If x > Pos1(0) Then
					FileOpen(49, MyDir & "\Mp_copy" & FNo & "_" & x & ".bat", OpenMode.Output)
				End If

				If Fx = False Then Fx = True

				For Y = Pos(0) To Pos(1)
					wkingY(0) = MapY(Int(MP_Y) + Y, Z)
					wkingY(1) = MapY(Int(MP_Y) + Y + 1, Z)
					' For layers 20 and 21, the tile's geographic bounds from MapX and MapY select
					' the source. A tile outside every box is skipped in both passes.
					If GR3D = 20 Then
						If wkingx(0) > 141.77 And wkingx(1) < 141.9828 And wkingY(1) > 42.5 And wkingY(0) < 42.78 Then
							GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumachiku_0906do/"
							GAdr(1) = ".png"
						ElseIf wkingx(0) > 141.81 And wkingx(1) < 142.16 And wkingY(1) > 42.71 And wkingY(0) < 42.86 Then
							GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsuma_0906do/"
							GAdr(1) = ".png"
						Else
							GoTo SKIPx
						End If
					ElseIf GR3D = 21 Then
						If wkingx(0) > 141.77 And wkingx(1) < 141.99 And wkingY(1) > 42.7 And wkingY(0) < 42.957 Then
							GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_abira_0911do/"
							GAdr(1) = ".png"
						ElseIf wkingx(0) > 141.67 And wkingx(1) < 141.84 And wkingY(1) > 42.59 And wkingY(0) < 42.95 Then
							GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumaseibu_0911do/"
							GAdr(1) = ".png"
						ElseIf wkingx(0) > 141.94 And wkingx(1) < 142.125 And wkingY(1) < 42.8 And wkingY(1) > 42.52 Then
							GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumatoubu_0911do/"
							GAdr(1) = ".png"
						ElseIf wkingx(0) > 142.05 And wkingx(1) < 142.23 And wkingY(1) > 42.72 And wkingY(0) < 42.9 Then
							GAdr(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsuma_0911do/"
							GAdr(1) = ".png"
						ElseIf wkingx(0) > 141.43 And wkingx(1) < 141.485 And wkingY(1) > 42.95 And wkingY(0) < 43.4 Then
							GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_kiyota_0913do/"
							GAdr(1) = ".png"
						Else
							GoTo SKIPx
						End If
					End If

					' Skips a tile lying strictly inside the range drawn last time, for the same
					' layer and zoom. Because the bounds are exclusive, the edge tiles are always
					' refetched. Update mode disables the skip.
					If O_G3D = GR3D And O_z = Z And VB.Int(Mp_x) + x > O_x(0) And VB.Int(Mp_x) + x < O_x(1) And VB.Int(MP_Y) + Y > O_Y(0) And VB.Int(MP_Y) + Y < O_Y(1) And Form2.地図更新ToolStripMenuItem.Checked = False Then GoTo SKIPx
					' BDir2 is a flat local file name, and BDir1 is the share path arranged as Z,
					' X and Y folders.
					BDir2 = "\F" & GR3D - 4 & "Z" & Z & "X" & VB.Int(Mp_x) + x & "Y" & VB.Int(MP_Y) + Y & GAdr(1)
					BDir1 = TileDir & "\Z" & Z & "\X" & VB.Int(Mp_x) + x & "\" & VB.Int(MP_Y) + Y & GAdr(1)

					' In update mode each tile is downloaded first. Files under 100 bytes are
					' deleted, and the rest are queued for copying to the share.
					If Form2.地図更新ToolStripMenuItem.Checked Then
						PN = GAdr(0) & Z & "/" & VB.Int(Mp_x) + x & "/" & VB.Int(MP_Y) + Y & GAdr(1)
						If F_Download(PN, MyDir & BDir2) Then
							If FileLen(MyDir & BDir2) < 100 Then Kill(MyDir & BDir2)
							If VB.InStr(CommandL, "F") = 0 Then
								If Fdir = False Then
									FileOpen(50, MyDir & "\Gmcopy" & FNo & ".bat", OpenMode.Output)
									Fdir = True
								End If
								PrintLine(50, "copy """ & MyDir & BDir2 & """ """ & BDir1 & """ /y")
								PrintLine(50, "del """ & MyDir & BDir2 & """")
							End If
						End If
					Else
						If x > Pos1(0) Then
							PrintLine(49, "copy """ & BDir1 & """ """ & MyDir & BDir2 & """ /y")
							PrintLine(48, "del """ & MyDir & BDir2 & """")
						End If
					End If
SKIPx:
				Next
				' Each column batch deletes itself as its last command and is started hidden
				' without waiting, so copying overlaps the drawing pass.
				If x > Pos1(0) Then
					Print(49, "del """ & MyDir & "\Mp_copy" & FNo & "_" & x & ".bat""")
					FileClose(49)
					Shell("""" & MyDir & "\Mp_copy" & FNo & "_" & x & ".bat""", AppWinStyle.Hide, False)
				End If
			Next
			Form2.LB3.Text = Format(Timer - cxT, "#0.000s")

			For x = Pos1(0) To Pos1(1)

				wkingx(0) = MapX(Int(Mp_x) + x, Z)
				wkingx(1) = MapX(Int(Mp_x) + x + 1, Z)

				For Y = Pos(0) To Pos(1)

					' The same skip test as in the first pass, allowed only when DNoJp is 0.
					If DNoJp = 0 And O_G3D = GR3D And O_z = Z And VB.Int(Mp_x) + x > O_x(0) And VB.Int(Mp_x) + x < O_x(1) And VB.Int(MP_Y) + Y > O_Y(0) And VB.Int(MP_Y) + Y < O_Y(1) And Form2.地図更新ToolStripMenuItem.Checked = False Then GoTo SKIPY
					BDir2 = "\F" & GR3D - 4 & "Z" & Z & "X" & VB.Int(Mp_x) + x & "Y" & VB.Int(MP_Y) + Y & GAdr(1)
					BDir1 = TileDir & "\Z" & Z & "\X" & VB.Int(Mp_x) + x & "\" & VB.Int(MP_Y) + Y & GAdr(1)
SKIP:
					Pic1 = Nothing

					If x = Pos1(0) And Form2.地図更新ToolStripMenuItem.Checked = False Then
						Pic1 = CreateImage(BDir1)
						GoTo SKIPI
					End If

					' A local file that exists but does not decode is retried while cx(2) is at
					' most 2, and a missing file while it is at most 4, with 300 ms pauses. cx(2)
					' is reset only after a successful local load, so once the limit is passed
					' later tiles stop waiting.
					If Dir(MyDir & BDir2, vbNormal) <> "" Then
						Pic1 = CreateImage(MyDir & BDir2)
						If Pic1 Is Nothing Then
							If cx(2) <= 2 Then
								cx(2) = cx(2) + 1
								Form2.TimLoop(300)
								GoTo SKIP
							End If
						Else
							cx(2) = 0
						End If
					Else
						If cx(2) <= 4 Then
							cx(2) = cx(2) + 1
							Form2.TimLoop(300)
							GoTo SKIP
						End If
					End If
					' Falls back to the share copy when the local file is still unusable.
					If Pic1 Is Nothing Then
						Pic1 = CreateImage(BDir1)
					End If
SKIPI:
					' Downloads the tile when neither copy loaded. A file over 100 bytes is
					' counted in cx(1), queued for copying to the share, and drawn. Otherwise the
					' placeholder image from PictureBox3 is drawn.
					If Pic1 Is Nothing Then
						wkingY(0) = MapY(Int(MP_Y) + Y, Z)
						wkingY(1) = MapY(Int(MP_Y) + Y + 1, Z)
						If GR3D = 20 Then
							If wkingx(0) > 141.77 And wkingx(1) < 141.9828 And wkingY(1) > 42.5 And wkingY(0) < 42.78 Then
								GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumachiku_0906do/"
								GAdr(1) = ".png"
							ElseIf wkingx(0) > 141.81 And wkingx(1) < 142.16 And wkingY(1) > 42.71 And wkingY(0) < 42.86 Then
								GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsuma_0906do/"
								GAdr(1) = ".png"
							Else
								GoTo SKIPY
							End If
						ElseIf GR3D = 21 Then
							If wkingx(0) > 141.77 And wkingx(1) < 141.99 And wkingY(1) > 42.7 And wkingY(0) < 42.957 Then
								GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_abira_0911do/"
								GAdr(1) = ".png"
							ElseIf wkingx(0) > 141.67 And wkingx(1) < 141.84 And wkingY(1) > 42.59 And wkingY(0) < 42.95 Then
								GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumaseibu_0911do/"
								GAdr(1) = ".png"
							ElseIf wkingx(0) > 141.94 And wkingx(1) < 142.125 And wkingY(1) < 42.8 And wkingY(1) > 42.52 Then
								GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumatoubu_0911do/"
								GAdr(1) = ".png"
							ElseIf wkingx(0) > 142.05 And wkingx(1) < 142.23 And wkingY(1) > 42.72 And wkingY(0) < 42.9 Then
								GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsuma_0911do/"
								GAdr(1) = ".png"
							ElseIf wkingx(0) > 141.43 And wkingx(1) < 141.485 And wkingY(1) > 42.95 And wkingY(0) < 43.4 Then
								GAdr(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_kiyota_0913do/"
								GAdr(1) = ".png"
							Else
								GoTo SKIPY
							End If
						End If

						PN = GAdr(0) & Z & "/" & VB.Int(Mp_x) + x & "/" & VB.Int(MP_Y) + Y & GAdr(1)
						If F_Download(PN, MyDir & BDir2) Then
							If FileLen(MyDir & BDir2) > 100 Then
								cx(1) = cx(1) + 1
								If Fdir = False Then
									FileOpen(50, MyDir & "\Gmcopy" & FNo & ".bat", OpenMode.Output)
									Fdir = True
								End If
								PrintLine(50, "copy """ & MyDir & BDir2 & """ """ & BDir1 & """ /y")
								PrintLine(50, "del """ & MyDir & BDir2 & """")
								On Error GoTo 0
								Pic1 = CreateImage(MyDir & BDir2)
							Else
								Pic1 = Form2.PictureBox3.Image
							End If
						Else
							Pic1 = Form2.PictureBox3.Image
						End If
					End If
					' Offset x*Tsize from the view centre minus the fractional offset, matching
					' the range computed above. Errors are ignored so that a tile that failed to
					' load does not stop the rest of the mosaic.
					On Error Resume Next
					g1.DrawImage(Pic1, New Rectangle(New Point(MapSizX / 2 + x * Tsize - BX * Tsize, MapSizY / 2 + Y * Tsize - BY * Tsize), Pic1.Size))

					On Error GoTo 0
					cx(0) = cx(0) + 1
SKIPY:
				Next
				' Shows partial progress once more than 5 seconds have passed since cxT.
				If Timer - cxT > 5 Then Pic.Refresh()
			Next

			If Fn = False Then
				Pic.BackgroundImage = Form2.Picture4.Image
			Else
				' Enlarges the centre half of the zoom-17 mosaic to full size. For example, with
				' MapSizX 1024, source x 256 to 768 fills 0 to 1024. Z is then set back to 18 so
				' that O_z records the requested zoom.
				Dim Map3 As New Bitmap(MapSizX, MapSizY)
				Dim g2 As Graphics = Graphics.FromImage(Map3)
				Dim IMG As Image = Form2.Picture4.Image
				Dim rctSrc As Rectangle = New Drawing.Rectangle(MapSizX * 1 / 4, MapSizY * 1 / 4, MapSizX * 2 / 4, MapSizY * 2 / 4)
				'描画する長方形を作成
				Dim rctDst As Rectangle = New Drawing.Rectangle(0, 0, MapSizX, MapSizY)
				g2.DrawImage(IMG, rctDst, rctSrc, GraphicsUnit.Pixel)
				g2.Dispose()
				Z = 18
				Pic.BackgroundImage = Map3
			End If
			' A zoom change clears the overlay drawn on Picture1.
			If O_z <> Z Then
				Form2.Picture1.BackgroundImage = Nothing
			End If
			Form2.Picture4.Image = Nothing
			If Form2.DroMap.Checked Then
				If GR3D >= 4 Then readDroneMap2(Form2.Picture1, MxE, MyN, Sizu + 7)
			End If
			O_G3D = GR3D
			O_z = Z
			' Stores absolute tile bounds for the skip test on the next call.
			O_x(0) = VB.Int(Mp_x) + Pos1(0)
			O_x(1) = VB.Int(Mp_x) + Pos1(1)
			O_Y(0) = VB.Int(MP_Y) + Pos(0)
			O_Y(1) = VB.Int(MP_Y) + Pos(1)
			Form2.LB5.Text = cx(1) & "/" & cx(0) & " " & Format(Timer - cxT, "#0.000s")
			Form2.Refresh()

			If cx(2) >= 1 Then Form2.LB5.Text = Form2.LB5.Text & "T" & cx(2)
			If Fdir Then
				Print(50, "del """ & MyDir & "\Gmcopy" & FNo & ".bat""")
				FileClose(50)
				Shell("""" & MyDir & "\Gmcopy" & FNo & ".bat""", AppWinStyle.Hide, False)
			End If
			Print(48, "del """ & MyDir & "\Mp_del" & FNo & ".bat""")
			FileClose(48)
			' With no downloads the delete batch runs at once. Otherwise it waits until MapTimer
			' is idle, pumping events, and then passes the batch path through Tag, so the local
			' files are removed only after a timer tick.
			If Fdir = False Then
				Shell("""" & MyDir & "\Mp_del" & FNo & ".bat""", AppWinStyle.Hide, False)
			Else
				If Form2.MapTimer.Enabled = True Then
					Do Until Form2.MapTimer.Enabled = False
						System.Windows.Forms.Application.DoEvents()
					Loop
				End If
				Form2.MapTimer.Interval = 1000
				Form2.MapTimer.Tag = MyDir & "\Mp_del" & FNo & ".bat"
				Form2.MapTimer.Enabled = True
			End If

			Form2.Cursor = Cursors.Default
			Exit Sub
		End If
	End Sub
End Module
