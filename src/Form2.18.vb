' Handles the map form's menu commands. Most handlers flip a menu item's check mark, load a data
' file the first time it is needed, and then redraw through JyusouHyouji or a drawing routine.
' Some groups of items behave as radio options: the two pole-number suffix items, the 50/75/100
' threshold items and the two interval items. A track held in Kiseki_XY and Kiseki_N is cleared
' when its display is switched on, and it can be saved to or read from a binary file that stores
' the count first. Other handlers save tile images and write batch files that copy them to a
' share, or read a mesh file and draw a coloured legend.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

#Region "Private Member Variables"


	''' <summary>
	''' Track points have two rows. The second upper bound follows Kiseki_N when a track is loaded,
	''' and after a reset Kiseki_N is -1 to mark an empty track.
	''' </summary>
	Private Kiseki_XY(,) As Double, Kiseki_N As Integer
#End Region

	''' <summary>
	''' Opens a fixed web page through Google.UrlOpen.
	''' </summary>
	Private Sub 富良野市ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 富良野市ToolStripMenuItem.Click
		Google.UrlOpen("http://www.city.furano.hokkaido.jp/docs/2020030400029/")

	End Sub

	''' <summary>
	''' Saves every tile that covers the visible map at zoom levels 18 and 19, then writes one batch
	''' file per tile column. Each batch file copies its tiles to a share and deletes the local
	''' copies.
	''' </summary>
	Private Sub 地番図ダウンロードToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 地番図ダウンロードToolStripMenuItem.Click
		Dim i As Integer, X(1) As Integer, Y(1) As Integer
		Dim MFile(1) As String
		Dim Url As String = ""

		Dim MinX(1) As Integer, MinY(1) As Integer
		' The handler does nothing when 全社外 is 0 or higher.
		If 楕円新LLs.全社外 > -1 Then Exit Sub
		Cursor = Cursors.WaitCursor
		Dim Ztmp As Integer = Sizu + 7

		Dim n As Integer = 20

		' The map centre is the origin plus the GPS offset, converted to fractional tile
		' coordinates at level Ztmp. The fractional part is the centre's position inside its own
		' 256-pixel tile.
		Dim CenterE As Double = MxE + D_Gps(0), CenterN As Double = MyN + D_Gps(1)
		Dim TileXd As Double = Google.lX(CenterE, Ztmp)
		Dim TileYd As Double = Google.lY(CenterN, Ztmp)
		Dim xTmp As Double = TileXd - Int(TileXd)
		Dim yTmp As Double = TileYd - Int(TileYd)

		' Counts the whole tiles that fit between the centre tile's edge and the edge of the map.
		' For example, with MapSizX=800 and xTmp=0.25, the left side gives (400-64)\256+1=2, so
		' the range starts two tiles left of the centre tile; the right side gives
		' (400-192)\256+1=1.
		MinX(0) = Int(TileXd) + ((MapSizX / 2 - (256 * xTmp)) \ 256 + 1) * -1
		MinX(1) = Int(TileXd) + ((MapSizX / 2 - (256 * (1 - xTmp))) \ 256) + 1
		MinY(0) = Int(TileYd) + ((MapSizY / 2 - (256 * yTmp)) \ 256 + 1) * -1
		MinY(1) = Int(TileYd) + ((MapSizY / 2 - (256 * (1 - yTmp))) \ 256) + 1

		Dim l As Integer
		' Ztmp+Z is 18 and then 19. At level Ztmp+Z each level-Ztmp tile splits into 2^Z tiles per
		' axis, so the bounds are scaled and the upper one gains 2^Z-1. For example, with Ztmp=16
		' and Z=2, tile 10 becomes tiles 40 to 43.
		For Z As Integer = 18 - Ztmp To 19 - Ztmp
			For Tx As Integer = MinX(0) * 2 ^ Z To (MinX(1) * 2 ^ Z) + (2 ^ Z - 1)
				' Each column gets its own batch file. The counter l keeps rising across both zoom
				' passes, so the file names stay distinct.
				FileOpen(49, MyDir & "\Mp_copy" & l & ".bat", OpenMode.Output)
				For Ty As Integer = MinY(0) * 2 ^ Z To (MinY(1) * 2 ^ Z) + (2 ^ Z - 1)
					Dim FName As String = "\TmapZ" & Ztmp + Z & "X" & Tx & "Y" & Ty & ".png"
					Dim LocalPass As String = MyDir & "\" & FName
					Dim UNCPass As String = "\\10.127.252.69\map\Tmap\Z" & Ztmp + Z & "\X" & Tx & "\" & Ty & ".png"

					' X, Y and zoom are appended to TMap_URL(0), separated by encoded spaces.
					Url = TMap_URL(0) & Tx & "%20" & Ty & "%20" & Ztmp + Z

					' Inside this loop the zoom is always 18 or 19, so only 地番_Type decides the
					' branch. The composite path draws the S.png overlay stretched over the M.png
					' base and saves the result as the local tile.
					If 地番_Type = 1 And Ztmp + Z > 17 Then
						F_Open(Url, "M.png")
						If File.Exists(MyDir & "\M.png") Then
							If FileLen(MyDir & "\M.png") > 0 Then
								' After this statement a failure in loading, drawing or saving
								' moves on to the next statement instead of leaving the handler.
								On Error Resume Next
								Dim img As Image = CreateImage(MyDir & "\M.png")
								Dim g As Graphics = Graphics.FromImage(img)
								F_Open(TMap_URL(1) & Tx & "%20" & Ty & "%20" & Ztmp + Z, "S.png")
								Dim u As Image = CreateImage(MyDir & "\S.png")

								g.DrawImage(u, New Rectangle(New Point(0, 0), img.Size), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel)
								img.Save(SysPas(LocalPass), System.Drawing.Imaging.ImageFormat.Png)
								g.Dispose()
								On Error GoTo 0

							End If
						End If

					Else
						' The tile is fetched directly under its tile name.
						F_Open(Url, FName)
						If File.Exists(LocalPass) Then
							If FileLen(LocalPass) > 0 Then
							End If
						End If
					End If

					' The copy and delete lines are written for every tile, whether or not its
					' download produced a file. /y lets the copy overwrite an existing file.
					Print(49, "copy " & LocalPass & " " & UNCPass & " /y" & vbCrLf)
					Print(49, "del " & LocalPass & vbCrLf)
				Next Ty
				' The batch file deletes itself as its last step. It is closed before Shell starts
				' it hidden, so the copies run while the loop goes on.
				Print(49, "del " & MyDir & "\Mp_copy" & l & ".bat")
				FileClose(49)
				Shell(MyDir & "\Mp_copy" & l & ".bat", vbHide)
				l += 1
			Next Tx
		Next Z
		Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' Clearing the 12-digit item keeps at most one suffix option checked.
	''' </summary>
	Private Sub 電柱No下6付ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 電柱No下6付ToolStripMenuItem.Click
		If 電柱No下6付ToolStripMenuItem.Checked = True Then
			電柱No下6付ToolStripMenuItem.Checked = False
		Else
			電柱No下6付ToolStripMenuItem.Checked = True
		End If
		電柱No下12桁付ToolStripMenuItem.Checked = False
		JyusouHyouji()
	End Sub

	''' <summary>
	''' Mirrors the 6-digit handler: the two suffix items exclude each other.
	''' </summary>
	Private Sub 電柱No下12桁付ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 電柱No下12桁付ToolStripMenuItem.Click
		If 電柱No下12桁付ToolStripMenuItem.Checked = True Then
			電柱No下12桁付ToolStripMenuItem.Checked = False
		Else
			電柱No下12桁付ToolStripMenuItem.Checked = True
		End If
		電柱No下6付ToolStripMenuItem.Checked = False
		JyusouHyouji()
	End Sub

	''' <summary>
	''' Turning this off hides only the text box; Label5(198) stays visible with its last text.
	''' </summary>
	Private Sub 任意文字表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 任意文字表示ToolStripMenuItem.Click
		If 任意文字表示ToolStripMenuItem.Checked = True Then
			任意文字表示ToolStripMenuItem.Checked = False
			TextBox14.Visible = False
		Else
			任意文字表示ToolStripMenuItem.Checked = True
			TextBox14.Visible = True
			' Puts the label at the centre of Picture1 and fills it with the current text.
			Label5(198).Left = Picture1.Width / 2
			Label5(198).Top = Picture1.Height / 2
			Label5(198).Text = TextBox14.Text
			Label5(198).Visible = True
			TextBox14.Focus()

		End If

	End Sub

	''' <summary>
	''' Keeps Label5(198) in step with each edit.
	''' </summary>
	Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
		Label5(198).Text = TextBox14.Text
	End Sub

	Private Sub _PSZ_1_Click(sender As Object, e As EventArgs) Handles _PSZ_1.Click

	End Sub
	''' <summary>
	''' On first use, when D_SpotN is still 0, loads the spot data. If 全社外 is below 1 it reads the
	''' shared path; otherwise G_Open fetches the file into the teiden folder first. Unchecking does
	''' not redraw here.
	''' </summary>
	Private Sub D_Spot_Click(sender As Object, e As EventArgs) Handles D_Spot.Click
		If D_Spot.Checked = True Then
			D_Spot.Checked = False
		Else
			If 楕円新LLs.全社外 < 1 Then

				D_Spot.Checked = True
				If D_SpotN = 0 Then
					' The file holds an Integer count followed by the array. The ReDim must give
					' D_SpotDT the stored shape before FileGet fills it.
					FileOpen(5, "\\10.127.252.69\map\D_Spot.dat", OpenMode.Binary)
					FileGet(5, D_SpotN)
					ReDim D_SpotDT(D_SpotN, 1)
					FileGet(5, D_SpotDT)
					FileClose(5)
				End If
				Google.D_SpotMap(Picture1, MxE, MyN, Sizu + 7)
			Else
				D_Spot.Checked = True
				If D_SpotN = 0 Then
					G_Open(0, "D_Spot.dat")
					FileOpen(5, MyDir & "\teiden\D_Spot.dat", OpenMode.Binary)
					FileGet(5, D_SpotN)
					ReDim D_SpotDT(D_SpotN, 1)
					FileGet(5, D_SpotDT)
					FileClose(5)
				End If
				Google.D_SpotMap(Picture1, MxE, MyN, Sizu + 7)
			End If
		End If
	End Sub

	''' <summary>
	''' Switching the display on throws away any track already held.
	''' </summary>
	Private Sub 軌跡を表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 軌跡を表示ToolStripMenuItem.Click
		If 軌跡を表示ToolStripMenuItem.Checked = False Then
			軌跡を表示ToolStripMenuItem.Checked = True
			Kiseki_N = -1
			ReDim Kiseki_XY(1, 0)
		Else
			軌跡を表示ToolStripMenuItem.Checked = False
		End If

	End Sub

	''' <summary>
	''' The two interval items act as radio options, and clicking the checked one leaves it checked.
	''' </summary>
	Private Sub 秒ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 秒ToolStripMenuItem1.Click
		If 秒ToolStripMenuItem1.Checked = False Then
			秒ToolStripMenuItem1.Checked = True
			秒ToolStripMenuItem.Checked = False
		End If

	End Sub

	Private Sub 秒ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 秒ToolStripMenuItem.Click
		If 秒ToolStripMenuItem.Checked = False Then
			秒ToolStripMenuItem.Checked = True
			秒ToolStripMenuItem1.Checked = False
		End If

	End Sub

	''' <summary>
	''' Writes Kiseki_N and then Kiseki_XY. The load handler depends on this order to size the array
	''' before reading it.
	''' </summary>
	Private Sub 軌跡を保存ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 軌跡を保存ToolStripMenuItem.Click
		Dim dlg As New SaveFileDialog
		Dim FName As String
		dlg.Title = "軌跡を保存"
		dlg.Filter = "すべてのファイル (*.*)|*.*|軌跡ファイル (*.GPdt)|*.Gpdt"

		'ダイアログを表示する
		If dlg.ShowDialog() = DialogResult.OK Then
			' Adds .GPdt when the name has no extension and otherwise replaces the extension, so
			' the chosen filter makes no difference.
			If Path.GetExtension(dlg.FileName) = "" Then
				FName = dlg.FileName & ".GPdt"
			Else
				FName = Path.ChangeExtension(dlg.FileName, ".GPdt")

			End If
			FileOpen(3, FName, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)

			FilePut(3, Kiseki_N)
			FilePut(3, Kiseki_XY)
			FileClose(3)

		End If
	End Sub

	''' <summary>
	''' Reads the count, resizes Kiseki_XY to (1, Kiseki_N) so FileGet reads the stored shape, then
	''' turns the track display on and calls GPSカーソル(0, 0).
	''' </summary>
	Private Sub 軌跡を読み込みToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 軌跡を読み込みToolStripMenuItem.Click
		Dim dlg As New OpenFileDialog
		Dim FName As String
		dlg.Title = "軌跡を読み込み"
		dlg.Filter = "すべてのファイル (*.*)|*.*|軌跡ファイル (*.GPdt)|*.Gpdt"

		'ダイアログを表示する
		Dim rslt As DialogResult = dlg.ShowDialog()
		If rslt = DialogResult.OK Then
			FName = dlg.FileName
			FileOpen(3, FName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
			FileGet(3, Kiseki_N)
			ReDim Kiseki_XY(1, Kiseki_N)
			FileGet(3, Kiseki_XY)
			FileClose(3)
			軌跡を表示ToolStripMenuItem.Checked = True
			GPSカーソル(0, 0)

		End If

	End Sub

	Private Sub 地図マルチダウンロード_Click(sender As Object, e As EventArgs) Handles 地図マルチダウンロード.Click
		If 地図マルチダウンロード.Checked = True Then
			地図マルチダウンロード.Checked = False
		Else
			地図マルチダウンロード.Checked = True
		End If

	End Sub

	Private Sub Map_Click(sender As Object, e As EventArgs) Handles Map.Click

	End Sub


	''' <summary>
	''' Thresholds 50, 75 and 100 belong to three mutually exclusive items, and unchecking any of
	''' them sets M_Tho to 0.
	''' </summary>
	Private Sub M超過柱表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles M超過柱表示ToolStripMenuItem.Click
		If M超過柱表示ToolStripMenuItem.Checked = False Then
			M超過柱表示ToolStripMenuItem.Checked = True
			M_Tho = 50
			ＭToolStripMenuItem.Checked = False
			MToolStripMenuItem.Checked = False
		Else
			M超過柱表示ToolStripMenuItem.Checked = False
			M_Tho = 0
		End If
		JyusouHyouji()
	End Sub

	Private Sub ＭToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ＭToolStripMenuItem.Click
		If ＭToolStripMenuItem.Checked = False Then
			ＭToolStripMenuItem.Checked = True
			M_Tho = 75
			M超過柱表示ToolStripMenuItem.Checked = False
			MToolStripMenuItem.Checked = False
		Else
			ＭToolStripMenuItem.Checked = False
			M_Tho = 0
		End If
		JyusouHyouji()
	End Sub

	Private Sub MToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MToolStripMenuItem.Click
		If MToolStripMenuItem.Checked = False Then
			MToolStripMenuItem.Checked = True
			M_Tho = 100
			M超過柱表示ToolStripMenuItem.Checked = False
			ＭToolStripMenuItem.Checked = False
		Else
			MToolStripMenuItem.Checked = False
			M_Tho = 0
		End If
		JyusouHyouji()
	End Sub


	''' <summary>
	''' Turning this off disables and unchecks both MesyuJyo items and redraws. Turning it on reads
	''' the mesh file: after G_Open from the teiden folder when CommandL is "-G" or contains "F",
	''' otherwise from a shared path.
	''' </summary>
	Private Sub 太平洋沿岸の津波浸水想定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 太平洋沿岸の津波浸水想定ToolStripMenuItem.Click


		Dim Tsunami As Short

		If 太平洋沿岸の津波浸水想定ToolStripMenuItem.Checked = True Then
			太平洋沿岸の津波浸水想定ToolStripMenuItem.Checked = False
			HosyuV.Enabled = True
			MesyuJyo(0).Enabled = False
			MesyuJyo(0).Checked = False
			MesyuJyo(1).Enabled = False
			MesyuJyo(1).Checked = False
			Call JyusouHyouji()
		Else
			太平洋沿岸の津波浸水想定ToolStripMenuItem.Checked = True


			If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
				G_Open(SitenCx, "太平洋沿岸の津波浸水想定Mesyu.dat")
				FileOpen(56, MyDir & "\teiden\太平洋沿岸の津波浸水想定Mesyu.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

			Else
				FileOpen(56, "\\files.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\共通メッシュ\太平洋沿岸の津波浸水想定Mesyu.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
			End If
			Try
			' File layout: MColMax at byte 1, then |MColMax|+1 legend labels, MDTMax, the MesyuNo
			' and MesyuDT arrays, a title, and a Short value.
			FileGet(56, MColMax, 1)
			ReDim Mcol(Math.Abs(MColMax))
			FileGet(56, Mcol)

			FileGet(56, MDTMax)
			ReDim MesyuNo(MDTMax), MesyuDT(MDTMax, 1)
			FileGet(56, MesyuNo)
			FileGet(56, MesyuDT)
			' The position is saved before the title is read. The title is read into a
			' 40-character buffer and cut to 20 characters, then the position advances by those
			' characters' Shift-JIS byte count, for example 40 bytes for 20 double-byte
			' characters, so the Short is read right after the title.
			Dim pos As Integer = Seek(56)
			MDTName = Space(40)

			FileGet(56, MDTName, , False)
			MDTName = Mid(MDTName, 1, 20)
			pos += Encoding.GetEncoding("shift-jis").GetByteCount(MDTName)
			FileGet(56, Tsunami, pos)
			Finally
				FileClose(56)
			End Try

			' A negative value stands for a reciprocal, so -4 gives Kyori 0.25; a positive value
			' is used as it is.
			If Tsunami < 0 Then
				Kyori = -1 / Tsunami
			Else
				Kyori = Tsunami
			End If
			' Both MesyuJyo items are checked here, so the legend branch below always runs.
			HosyuV.Enabled = True
			MesyuJyo(0).Enabled = True
			MesyuJyo(0).Checked = True
			MesyuJyo(1).Enabled = True
			MesyuJyo(1).Checked = True

			If MesyuJyo(0).Checked = True Then
				' T_R_col holds one entry per legend row. The colour formula divides by at least 1, so
				' zero gives a single row.
				Dim T_R_col(Math.Abs(MColMax)) As Integer, MGbB As Short, MGbG As Short, MGbR As Short, i As Short, Ix As Short, Iy As Short, P_Col As Color
				Dim CN As Integer = Math.Max(1, Math.Abs(MColMax))

				' The colour ramp runs i/CN from 0 to 1 over roughly half a turn. RGB caps 256 at
				' 255, and the values are passed in B, G, R order, so the first row comes out
				' blue, the middle green and the last red.
				For i = 0 To Math.Abs(MColMax)
					MGbR = (Math.Cos(i / CN * 3.14) + 1) * 128
					MGbG = Math.Sin(i / CN * 3.14) * 256
					MGbB = (Math.Cos(i / CN * 3.14) - 1) * -128
					T_R_col(i) = RGB(MGbB, MGbG, MGbR)

				Next i
				Picture3.Visible = True
				Picture3.Image = Nothing
				' The legend sits in the bottom-right corner and is 80 pixels wide. It has a title
				' row and then 12 pixels per row, each with a swatch at x=2 and its label at x=15
				' in the row's colour.
				Picture3.Top = ClientRectangle.Height - (Math.Abs(MColMax) * 12 + 30)
				Picture3.Left = ClientRectangle.Width - 80
				Picture3.Width = 80
				Picture3.Height = Math.Abs(MColMax) * 12 + 30
				Pic3_BW(15)

				Ix = 3
				Iy = 0
				P_Col = ColorTranslator.FromOle(RGB(0, 0, 0))
				TextOut_H(Picture3, Ix, Iy, MDTName, P_Col)
				For i = 0 To Math.Abs(MColMax)
					Ix = 2
					Iy = i * 12 + 12
					P_Col = ColorTranslator.FromOle(T_R_col(i))
					TextOut_H(Picture3, Ix, Iy, "■", P_Col)
					Ix = 15
					Iy = i * 12 + 12
					TextOut_H(Picture3, Ix, Iy, Mcol(i), P_Col)
				Next i
				JyusouHyouji()
			End If
		End If
	End Sub

	''' <summary>
	''' Toggles the item and redraws.
	''' </summary>
	Private Sub 本柱鉄筋別ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 本柱鉄筋別ToolStripMenuItem.Click
		If 本柱鉄筋別ToolStripMenuItem.Checked = False Then
			本柱鉄筋別ToolStripMenuItem.Checked = True

		Else
			本柱鉄筋別ToolStripMenuItem.Checked = False

		End If
		JyusouHyouji()
	End Sub

	''' <summary>
	''' Loads the SisenLood and K_SisenLood data only while SisenN is 0, so later toggles reuse it.
	''' </summary>
	Private Sub 支線支柱ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 支線支柱ToolStripMenuItem.Click
		If 支線支柱ToolStripMenuItem.Checked = False Then
			支線支柱ToolStripMenuItem.Checked = True
			If SisenN = 0 Then
				SisenLood()
				K_SisenLood()

			End If

		Else
			支線支柱ToolStripMenuItem.Checked = False

		End If
		JyusouHyouji()
	End Sub

	''' <summary>
	''' Checking this checks all the sub-items and loads any dataset still empty. If KeiLood or
	''' WCPLood fails, its item is unchecked and the handler exits before WCPHPr and the redraw.
	''' </summary>
	Private Sub 支持物ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 支持物ToolStripMenuItem.Click
		If 支持物ToolStripMenuItem.Checked = False Then
			支持物ToolStripMenuItem.Checked = True
			本柱ToolStripMenuItem.Checked = True
			支線柱ToolStripMenuItem.Checked = True
			継柱ToolStripMenuItem.Checked = True

			If KeiDtN = 0 Then
				If KeiLood() = False Then
					継柱ToolStripMenuItem.Checked = False
					Exit Sub

				End If
			End If
			支線支柱ToolStripMenuItem.Checked = True
			If WCPDtN = 0 Then
				If Not WCPLood() Then
					本柱ToolStripMenuItem.Checked = False
					Exit Sub

				End If
			End If
			Kisuu(0).Enabled = True
			If SisenN = 0 Then
				SisenLood()
				K_SisenLood()

			End If
		Else
			支持物ToolStripMenuItem.Checked = False
			本柱ToolStripMenuItem.Checked = False
			支線柱ToolStripMenuItem.Checked = False
			継柱ToolStripMenuItem.Checked = False
			支線支柱ToolStripMenuItem.Checked = False
		End If
		WCPHPr()
		JyusouHyouji()
	End Sub

	''' <summary>
	''' SoudenLood runs on every switch-on before Soudensen and Souden_Tityu draw. Switching off
	''' also disables the 地中 item.
	''' </summary>
	Private Sub SoudensenH_Click(sender As Object, e As EventArgs) Handles SoudensenH.Click
		If SoudensenH.Checked = False Then
			SoudensenH.Checked = True
			Souden.Checked = True
			Call SoudenLood()
			TetuNo(0).Checked = True
			TetuNo(1).Checked = True
			Call Soudensen()
			地中ToolStripMenuItem.Checked = True
			Souden_Tityu()
		Else
			SoudensenH.Checked = False
			Souden.Checked = False
			TetuNo(0).Checked = False
			TetuNo(1).Checked = False
			地中ToolStripMenuItem.Checked = False
			地中ToolStripMenuItem.Enabled = False
			JyusouHyouji()
		End If
	End Sub

	''' <summary>
	''' Each prerequisite handler is called only when its item is unchecked, because the 支持物 handler
	''' toggles and would otherwise switch it off. After that, KajyuCx runs and list output is
	''' enabled.
	''' </summary>
	Private Sub 不平衡荷重柱検索ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 不平衡荷重柱検索ToolStripMenuItem.Click
		If 不平衡荷重柱検索ToolStripMenuItem.Checked = False Then
			If Hih.Checked = False Then Hih_Click(Hih, New System.EventArgs)
			If HiLo.Checked = False Then HiLo_Click(HiLo, New System.EventArgs)
			If 支持物ToolStripMenuItem.Checked = False Then 支持物ToolStripMenuItem_Click(支持物ToolStripMenuItem, New System.EventArgs)
			不平衡荷重柱検索ToolStripMenuItem.Checked = True

			KajyuCx()
			リスト出力ToolStripMenuItem.Enabled = True
		Else
			不平衡荷重柱検索ToolStripMenuItem.Checked = False
			リスト出力ToolStripMenuItem.Enabled = False
		End If
	End Sub


End Class
