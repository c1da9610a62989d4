' Handlers that read the selection rectangles and the list of planned points and act on the
' network items found there. The first builds a tab-separated report of high-voltage spans, loads,
' transformers and supports and puts it on the clipboard. The second sets or clears flag bits on
' spans and loads, or rewrites their feeder numbers, and then redraws the map and reruns the load
' analysis. The third turns the marker position into world coordinates for a map URL, a street
' view or an address lookup. All three compare coordinates only after adding the +142/+42 offsets
' and the correction value.
Option Strict Off
Option Explicit On
Partial Friend Class Form2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Row 0 holds the rectangle used for high-voltage poles and row 1 the one for low-voltage
	''' spans; column 0 is x and column 1 is y, and both bounds are inclusive.
	''' </summary>
	Private XYMax(,) As Single
	Private XYmin(,) As Single
	Public Shape3 As Module1.Shape
	''' <summary>
	''' Row 0 of each column is passed to Zdx as the correction key, and row 1 indexes WCPxy,
	''' WCP_Exc and WCP_Sh; a negative WCP_SNoN means no supports are listed.
	''' </summary>
	Private WCP_SNo(,) As Integer
	Private WCP_SNoN As Short

	''' <summary>
	''' Each section is added only under its own condition: spans when HiDtn &gt; 0, loads when Fuka
	''' is checked, transformers when HiTr is checked, and supports when WCP_SNoN &gt;= 0.
	''' </summary>
	Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
		Dim n, i As Integer
		Dim j, m As Short
		Dim s As String = ""
		Dim Z, Zy As Single

		If HiDtn > 0 Then
			' The length of Text2 is the prefix length used by every feeder filter below,
			' including the load and transformer filters that run after the span loop.
			j = Len(Text2.Text)
			'俯瞰図対応
			s = s & "高圧線" & vbCrLf & "自己柱" & vbTab & "相手柱" & vbTab & "サイズ" & vbTab & "フィーダ" & vbTab & "径間" & vbTab & "方式" & vbTab & "座標自己柱" & vbTab & "座標相手柱" & vbTab & "座標差径間"
			n = HiWN
			For i = 0 To n
				If siz(HiWnP(2, i)) <> -1 Then
					m = 0
					' Dnxy stores four values per span: the self pole x,y at 4k and 4k+1, and the
					' other pole at 4k+2 and 4k+3, with m choosing the end; span 5 with m = 1
					' reads Dnxy(22) and Dnxy(23).
					Z = Zdx(Zy, Math.Abs(HiWnP(0, i)))
					If XYmin(0, 0) <= Dnxy(0 + (m * 2) + (4 * HiWnP(2, i))) + Z + 142 And XYMax(0, 0) >= Dnxy(0 + (m * 2) + (4 * HiWnP(2, i))) + Z + 142 And XYmin(0, 1) <= Dnxy(1 + (m * 2) + (4 * HiWnP(2, i))) + Zy + 42 And XYMax(0, 1) >= Dnxy(1 + (m * 2) + (4 * HiWnP(2, i))) + Zy + 42 Then

						m = 1
						Z = Zdx(Zy, Math.Abs(HiWnP(1, i)))
						If XYmin(0, 0) <= Dnxy(0 + (m * 2) + (4 * HiWnP(2, i))) + Z + 142 And XYMax(0, 0) >= Dnxy(0 + (m * 2) + (4 * HiWnP(2, i))) + Z + 142 And XYmin(0, 1) <= Dnxy(1 + (m * 2) + (4 * HiWnP(2, i))) + Zy + 42 And XYMax(0, 1) >= Dnxy(1 + (m * 2) + (4 * HiWnP(2, i))) + Zy + 42 Then

							'町界処理
							If HihCol >= 3 And HihCol <= 7 Then
								' The feeder is zero-padded to six digits before the prefix match,
								' so FedNo 1234 with Text2 "0012" passes; loads and transformers
								' below are matched the same way.
								If Text2.Text <> Strings.Left(Format(FedNo(HiWnP(2, i)), "000000"), j) Then GoTo n500
							End If
							' A span's row is appended only inside the planned-point block, so
							' when KisuuMax is 0 no spans are reported.
							m = 0
							Z = Zdx(Zy, Math.Abs(HiWnP(0, i)))
							'計画地点判定**************
							If KisuuMax > 0 Then
								' n is reused as a counter here; the outer For bound was evaluated
								' once, so the i loop is not affected.
								For n = 0 To KisuuMax - 1
									If Dnxy(0 + (m * 2) + (4 * HiWnP(2, i))) + Z + 142# = KisuuPoint(0, n) And Dnxy(1 + (m * 2) + (4 * HiWnP(2, i))) + Zy + 42# = KisuuPoint(1, n) Then

										'公共計画に挿入された場合　自己柱の座標が重複している

										Exit For
									End If
								Next n
								' The loop runs to the end only when no planned point matched,
								' which drops the span; both ends must match.
								If n = KisuuMax Then GoTo n500
								'**************************
								Dim Zpp, Zpq As Single
								m = 1
								Zpp = Z
								Zpq = Zy
								Z = Zdx(Zy, HiWnP(1, i))
								For n = 0 To KisuuMax - 1
									If Dnxy(0 + (m * 2) + (4 * HiWnP(2, i))) + Z + 142# = KisuuPoint(0, n) And Dnxy(1 + (m * 2) + (4 * HiWnP(2, i))) + Zy + 42# = KisuuPoint(1, n) Then

										'公共計画に挿入された場合　自己柱の座標が重複している

										Exit For
									End If
								Next n
								If n = KisuuMax Then GoTo n500

								' The pole numbers are looked up twice, first from raw coordinates
								' and then from corrected ones, and the last column is Deg_Z
								' between the corrected ends with one decimal place.
								s = s & vbCrLf & DentyuNo(Dnxy(4 * HiWnP(2, i)) + 142#, Dnxy((4 * HiWnP(2, i)) + 1) + 42#) & vbTab & DentyuNo(Dnxy((2 * m) + (4 * HiWnP(2, i))) + 142#, Dnxy(1 + (2 * m) + (4 * HiWnP(2, i))) + 42#) & vbTab & siz(HiWnP(2, i)) & vbTab & FedNo(HiWnP(2, i)) & vbTab & Keikan(HiWnP(2, i)) & vbTab & (Housiki(HiWnP(2, i)) And &H7) & vbTab & DentyuNo(Dnxy(4 * HiWnP(2, i)) + Zpp + 142#, Dnxy((4 * HiWnP(2, i)) + 1) + Zpq + 42#) & vbTab & DentyuNo(Dnxy((2 * m) + (4 * HiWnP(2, i))) + Z + 142#, Dnxy(1 + (2 * m) + (4 * HiWnP(2, i))) + Zy + 42#) & vbTab & Format(Deg_Z(Dnxy(4 * HiWnP(2, i)) + Zpp + 142, Dnxy((4 * HiWnP(2, i)) + 1) + Zpq + 42#, Dnxy((2 * m) + (4 * HiWnP(2, i))) + Z + 142, Dnxy(1 + (2 * m) + (4 * HiWnP(2, i))) + Zy + 42#), "##0.0")
							End If

						End If
					End If
				End If
n500:
			Next i
		End If

		If Fuka.Checked And FukaHyN > 0 Then
			s = s & vbCrLf & vbCrLf & "負荷・戸数" & vbCrLf & "電柱No" & vbTab & "フィーダ" & vbTab & "電流" & vbTab & "戸数"
			' FukaHN row 0 is the correction key and row 1 is the load index; FkDnxy and FkKosuu
			' hold two values per load.
			For i = 0 To FukaHyN
				Z = Zdx(Zy, FukaHN(0, i))
				'町界処理
				If HihCol >= 3 And HihCol <= 7 Then
					' Mod 1000000 drops the millions part, which Command13 keeps when it rewrites
					' a load feeder, so only the lower six digits are compared.
					If Text2.Text <> Strings.Left(Format(FkFedNo(FukaHN(1, i)) Mod 1000000, "000000"), j) Then GoTo n502
				End If
				'計画地点判定**************
				For n = 0 To KisuuMax - 1
					If FkDnxy(2 * FukaHN(1, i)) + Z + 142# = KisuuPoint(0, n) And FkDnxy(1 + (2 * FukaHN(1, i))) + Zy + 42# = KisuuPoint(1, n) Then

						'公共計画に挿入された場合　自己柱の座標が重複している

						Exit For
					End If
				Next n
				' The load loop has no KisuuMax > 0 guard, but with KisuuMax = 0 n stays 0 and
				' every load is skipped.
				If n = KisuuMax Then GoTo n502
				'**************************
				s = s & vbCrLf & DentyuNo(FkDnxy((2 * FukaHN(1, i))) + 142#, FkDnxy(1 + (2 * FukaHN(1, i))) + 42#) & vbTab & FkFedNo(FukaHN(1, i)) & vbTab & FkLYou(FukaHN(1, i)) & vbTab & CInt(FkKosuu(1 + (2 * FukaHN(1, i))))
n502:
			Next i
		End If

		If HiTr.Checked Then
			s = s & vbCrLf & vbCrLf & "変圧器" & vbCrLf & "電柱No" & vbTab & "フィーダ" & vbTab & "容量1" & vbTab & "容量2" & vbTab & "タップ" & vbTab & "製造年1" & vbTab & "製造年2"
			For i = 0 To TrHyN
				'町界処理
				If HihCol >= 3 And HihCol <= 7 Then
					If Text2.Text <> Strings.Left(Format(TrFedNo(HiTrHN(1, i)), "000000"), j) Then GoTo n503
				End If
				Z = Zdx(Zy, HiTrHN(0, i))
				'計画地点判定**************
				For n = 0 To KisuuMax - 1
					If Trxy((2 * HiTrHN(1, i))) + Z + 142# = KisuuPoint(0, n) And Trxy(1 + (2 * HiTrHN(1, i))) + Zy + 42# = KisuuPoint(1, n) Then

						'公共計画に挿入された場合　自己柱の座標が重複している

						Exit For
					End If
				Next n
				If n = KisuuMax Then GoTo n503
				' Capacities are divided by ten; in the tap column the addition happens before the
				' concatenation, so TrTap 2 gives 6300.
				s = s & vbCrLf & DentyuNo(Trxy(2 * HiTrHN(1, i)) + 142#, Trxy(1 + (2 * HiTrHN(1, i))) + 42#) & vbTab & TrFedNo(HiTrHN(1, i)) & vbTab & TrYo(2 * HiTrHN(1, i)) / 10 & vbTab & TrYo(1 + (2 * HiTrHN(1, i))) / 10 & vbTab & CInt(TrTap(HiTrHN(1, i)) * 150) + 6000 & vbTab & TrSeiz(2 * HiTrHN(1, i)) & vbTab & TrSeiz(1 + (2 * HiTrHN(1, i)))

n503:
			Next i
		End If

		' Supports are not filtered by feeder or by planned point, so every listed entry is
		' written.
		If WCP_SNoN >= 0 Then
			s = s & vbCrLf & vbCrLf & "支持物"
			s = s & vbCrLf & "電柱No" & vbTab & "本支" & vbTab & "材質長さ" & vbTab & "所有" & vbTab & "メーカー" & vbTab & "製造年" & vbTab & "建柱年" & vbTab & "世界座標東経(E)" & vbTab & "世界座標北緯(N)"
			If 不平衡荷重柱検索ToolStripMenuItem.Checked = True Then
				s = s & vbTab & "不平衡荷重レベル" & vbTab & "弓支線長さ"
			End If
			For i = 0 To WCP_SNoN
				Z = Zdx(Zy, WCP_SNo(0, i))
				' The pole number comes from raw coordinates, while the last two columns add the
				' correction and D_Gps to give world coordinates.
				s = s & vbCrLf & DentyuNo(WCPxy(2 * WCP_SNo(1, i)) + 142#, WCPxy(1 + (2 * WCP_SNo(1, i))) + 42#) & vbTab & WCP_Exc(WCP_SNo(1, i)) & vbTab & WCPxy(2 * WCP_SNo(1, i)) + Z + 142# + D_Gps(0) & vbTab & WCPxy(1 + (2 * WCP_SNo(1, i))) + Zy + 42# + D_Gps(1)
				If 不平衡荷重柱検索ToolStripMenuItem.Checked = True Then
					'(※)09/12/13
					For j = 0 To WCP_ShN
						If WCP_SNo(1, i) = WCP_Sh(1, j) Then
							' The low four bits are the load level and the value \ 16 picks the
							' stay length label, so 37 gives level 5 and "1.8".
							s = s & vbTab & FH_kaju(j) Mod 16
							If (FH_kaju(j) \ 16) = 1 Then
								s = s & vbTab & "1.5"
							ElseIf (FH_kaju(j) \ 16) = 2 Then
								s = s & vbTab & "1.8"
							ElseIf (FH_kaju(j) \ 16) = 3 Then
								s = s & vbTab & "2.0"
							ElseIf (FH_kaju(j) \ 16) = 4 Then
								s = s & vbTab & "2.5"
							ElseIf (FH_kaju(j) \ 16) >= 5 Then
								s = s & vbTab & ">3.0"
							Else
								s = s & vbTab & "-"
							End If
							Exit For
						End If
					Next
				End If
			Next i
		End If

		' If every section is skipped s stays empty; Clipboard.SetText throws on an empty
		' string, so the clipboard is then only cleared.
		My.Computer.Clipboard.Clear()
		If s <> "" Then My.Computer.Clipboard.SetText(s)

	End Sub

	''' <summary>
	''' Index 1 and 3 work on low-voltage spans and return early; the other indices work on
	''' high-voltage spans and loads and then run the outage steps.
	''' </summary>
	Private Sub Command13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command13.Click
		Dim Index As Short = Command13.GetIndex(eventSender)

		'スイッチ開閉
		Dim i, j As Short
		Dim k As String = ""
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		Dim n, m As Integer
		Dim Z, Zy As Single


		If Index = 1 Or Index = 3 Then


			For n = 0 To LoWN
				m = KisuuMax
				'スイッチの判定
				If XYmin(1, 0) <= Loxy(4 * LoWnP(2, n)) + 142 And XYMax(1, 0) >= Loxy(4 * LoWnP(2, n)) + 142 And XYmin(1, 1) <= Loxy(1 + (4 * LoWnP(2, n))) + 42 And XYMax(1, 1) >= Loxy(1 + (4 * LoWnP(2, n))) + 42 And XYmin(1, 0) <= Loxy(2 + (4 * LoWnP(2, n))) + 142 And XYMax(1, 0) >= Loxy(2 + (4 * LoWnP(2, n))) + 142 And XYmin(1, 1) <= Loxy(3 + (4 * LoWnP(2, n))) + 42 And XYMax(1, 1) >= Loxy(3 + (4 * LoWnP(2, n))) + 42 Then
					'計画地点判定**************
					'09/06
					If KisuuMax > 0 Then
						j = 0
						' Loxy also holds four values per span; j counts how many of the two ends
						' match a planned point, and the flag changes only when j = 2.
						For i = 0 To 1
							' Planned points are kept as drawn: with the 142/42 offsets and the correction.
							Z = Zdx(Zy, LoWnP(i, n))
							For m = 0 To KisuuMax - 1
								If Loxy((0 + (i * 2)) + (4 * LoWnP(2, n))) + Z + 142# = KisuuPoint(0, m) And Loxy((1 + (i * 2)) + (4 * LoWnP(2, n))) + Zy + 42# = KisuuPoint(1, m) Then

									'公共計画に挿入された場合　自己柱の座標が重複している

									j = j + 1
									Exit For
								End If
							Next m
						Next i
					End If
					'**************************

					If j = 2 Then
						If Index = 3 Then
							' Index 3 sets bit &H1000, while the other path masks with &HCFFF,
							' which clears both &H1000 and &H2000.
							LoSiz(LoWnP(2, n)) = LoSiz(LoWnP(2, n)) Or &H1000
						Else
							LoSiz(LoWnP(2, n)) = (LoSiz(LoWnP(2, n)) And &HCFFF)
						End If
					End If

				End If
			Next n
			Picture1.Image = Nothing
			' The span list is redrawn, the load analysis is rerun through Command8(2) and the
			' data is saved before the early exit.
			JyusouHyouji()
			'05/01
			Command8_Click(Command8.Item(2), New System.EventArgs()) '荷重解析
			HiLoSave()
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Exit Sub
		End If

		Dim siz2 As Short
		If HiWN > -1 Then
			'11/05
			siz2 = Len(Text2.Text)

			'(※)09/02/06
			For n = 0 To HiDtn
				' Spans with siz = -1 (never drawn, as in HiKouPr) are never changed.
				If siz(n) = -1 Then GoTo n103
				'電柱座標判定
				j = 0
				If XYmin(0, 0) <= Dnxy(0 + (j * 2) + (4 * n)) + 142 And XYMax(0, 0) >= Dnxy(0 + (j * 2) + (4 * n)) + 142 And XYmin(0, 1) <= Dnxy(1 + (j * 2) + (4 * n)) + 42 And XYMax(0, 1) >= Dnxy(1 + (j * 2) + (4 * n)) + 42 Then
					j = 1
					If XYmin(0, 0) <= Dnxy(0 + (j * 2) + (4 * n)) + 142 And XYMax(0, 0) >= Dnxy(0 + (j * 2) + (4 * n)) + 142 And XYmin(0, 1) <= Dnxy(1 + (j * 2) + (4 * n)) + 42 And XYMax(0, 1) >= Dnxy(1 + (j * 2) + (4 * n)) + 42 Then

						'町界処理
						If HihCol >= 3 And HihCol <= 7 Then
							If Text2.Text <> Strings.Left(Format(FedNo(n), "000000"), siz2) Then GoTo n103
						End If

						'計画地点判定
						j = 0
						'09/06
						If KisuuMax > 0 Then
							' This path uses 補正値 on the raw coordinates rather than Zdx to get the
							' corrections for matching.
							Z = 補正値(Dnxy((0 + (j * 2)) + (4 * n)), Dnxy((1 + (j * 2)) + (4 * n)), Zy)
							For m = 0 To KisuuMax - 1
								If Dnxy((0 + (j * 2)) + (4 * n)) + Z + 142# = KisuuPoint(0, m) And Dnxy((1 + (j * 2)) + (4 * n)) + Zy + 42# = KisuuPoint(1, m) Then
									Exit For
								End If
							Next m

							If m = KisuuMax Then
								GoTo n103
							End If
							j = 1
							Z = 補正値(Dnxy((0 + (j * 2)) + (4 * n)), Dnxy((1 + (j * 2)) + (4 * n)), Zy)
							For m = 0 To KisuuMax - 1
								If Dnxy((0 + (j * 2)) + (4 * n)) + Z + 142# = KisuuPoint(0, m) And Dnxy((1 + (j * 2)) + (4 * n)) + Zy + 42# = KisuuPoint(1, m) Then
									Exit For
								End If
							Next m

							If m = KisuuMax Then
								GoTo n103
							End If
							' Index 0 keeps only the low three bits of Housiki; index 2 sets the
							' span feeder from Text7, but only when Hih is checked.
							If Index = 0 Then
								Housiki(n) = Housiki(n) And (&H7)
							ElseIf Index = 1 Or Index = 3 Then
								Housiki(n) = Housiki(n) Or (&H8)
							Else
								If Hih.Checked Then
									FedNo(n) = Val(Text7.Text)

								End If
							End If
						End If
					End If
				End If
n103:
			Next n

			' Loads are filtered only by feeder prefix, not by rectangle or planned point.
			For n = 0 To FukaKenN
				'町界処理
				If HihCol >= 3 And HihCol <= 7 Then
					If Text2.Text <> Strings.Left(Format(FkFedNo(FakDTNo(n)) Mod 1000000, "000000"), siz2) Then GoTo n117
				End If

				If Index = 0 Then
					' Index 0 makes both counts positive again.
					FkKosuu(2 * FakDTNo(n)) = Math.Abs(FkKosuu(2 * FakDTNo(n)))
					FkKosuu(1 + (2 * FakDTNo(n))) = Math.Abs(FkKosuu(1 + (2 * FakDTNo(n))))
				ElseIf Index = 1 Or Index = 3 Then
					If FkKosuu(2 * FakDTNo(n)) > 0 Then
						FkKosuu(2 * FakDTNo(n)) = FkKosuu(2 * FakDTNo(n)) * -1
					End If
				Else
					If Fuka.Checked Then
						' The millions part is kept and the lower digits are replaced, so 3012345
						' with Text7 "456" becomes 3000456.
						FkFedNo(FakDTNo(n)) = (Val(Text7.Text) + (FkFedNo(FakDTNo(n)) \ 1000000) * 1000000)
					End If
				End If
n117:
			Next n
			Picture1.Image = Nothing
			JyusouHyouji()
		End If
		Frame8.Height = 50
		' Command8(2) reruns the load analysis for every index that reaches this point.
		Command8_Click(Command8.Item(2), New System.EventArgs())
		i = 1
		'06/09/08 停電文字出力
		If 自動更新.Item(1).Checked = True And Index <> 2 Then 停電出力_Click(停電出力, New System.EventArgs())
		' The outage tally and time series are skipped for index 2, which only changes feeder
		' numbers.
		If Index <> 2 Then
			停電集計()
			時系列処理()
		End If
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub

	''' <summary>
	''' Which item of Kei is checked selects the action; after each action the marker button is
	''' hidden again.
	''' </summary>
	Private Sub Command14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Click
		'05/05/30
		Dim x, x_rad, y, y_rad As Double
		Dim tmp(2) As String

		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

		' The marker centre is its top-left plus 25, measured from the map centre and scaled by
		' Xpc/Ypc; y is subtracted because screen y grows downward, so Left 375 on an 800-wide map
		' gives x = XE.
		x = XE + (((Shape3.Left + 25) - (MapSizX / 2)) * Xpc)
		y = YN - (((Shape3.Top + 25) - (MapSizY / 2)) * Ypc)

		' D_Gps turns map coordinates into longitude and latitude for the URLs.
		x_rad = x + D_Gps(0)
		y_rad = y + D_Gps(1)
		'19/12/20  数kmの誤差の訂正（GPS_BiasY）

		'19/12/20 World_Geodetic

		If Kei.Item(0).Checked = True Then

			' The query takes latitude first, then longitude, with five decimal places.
			tmp(2) = "GoogleMap URL:" & vbCrLf & "https://maps.google.co.jp/maps?q=" & Format$(y_rad, "#00.00000") & "," & Format$(x_rad, "#00.00000") & "(Point)&z=18"
			My.Computer.Clipboard.Clear()
			' The pole number is looked up from the map coordinates, not the GPS-adjusted ones.
			My.Computer.Clipboard.SetText(tmp(2) & vbCrLf & "電柱No:" & DentyuNo(x, y))
			MsgBox("カーソル位置座標を携帯URLに変換し、クリップボートにコピーしました。")

			Kei.Item(0).Checked = False
			Shape3.Visible = False ''09/06/
			Picture1.Refresh()
			Command14.Visible = False
		ElseIf Kei.Item(1).Checked = True Then
			UrlOpen("https://maps.google.co.jp/maps?q=" & Format$(y_rad, "#00.00000") & "," & Format$(x_rad, "#00.00000") & "(Point)&z=18")
			Kei.Item(1).Checked = False
			Shape3.Visible = False
			Picture1.Refresh()
		ElseIf Kei.Item(2).Checked = True Then
			UrlOpen("https://maps.google.com/maps?q=&layer=c&cbll=" & Format$(y_rad, "#00.00000") & "," & Format$(x_rad, "#00.00000"))
			Kei.Item(2).Checked = False
			Shape3.Visible = False
			Picture1.Refresh()
			Button8.Visible = False
			Button9.Visible = False
			Button7.Visible = True
			Button10.Visible = True
		ElseIf Kei.Item(3).Checked = True Then
			' This branch leaves the Kei item and the marker as they are and stores the map
			' coordinates in the Tags for the frame to use.
			GroupBox1.Visible = True
			フレーム()
			TextBox5.Tag = x
			TextBox6.Tag = y
			Button8.Visible = False
			Button9.Visible = False
			Button7.Visible = True
			Button10.Visible = True
		ElseIf Kei.Item(4).Checked = True Then
			' The key is fetched only when it is still empty.
			If MF_Key = "" Then MapFanKEY()
			' This query takes longitude first, unlike the map URLs.
			tmp(0) = "https://api-srch-pre.mapfan.com/v1/addrname?key={key}&fmt=xml&lonlat=" & x_rad & "," & y_rad
			tmp(0) = Replace(tmp(0), "{key}", MF_Key)
			Dim hen As String
			hen = GetWebHtml(tmp(0))
			' When the reply has no address tag, nothing is copied and no message is shown.
			If InStr(hen, "<address>") > 0 Then
				hen = Mid(hen, InStr(hen, "<address>") + 9)
				hen = Mid(hen, 1, InStr(hen, "</address>") - 1)
				My.Computer.Clipboard.Clear()
				My.Computer.Clipboard.SetText(hen)
				MsgBox("検索結果：" & hen & vbCrLf & vbCrLf & "クリップボードにコピーしました。")
			End If
			Kei.Item(4).Checked = False
			Shape3.Visible = False ''09/06/
			Picture1.Refresh()
		End If
		Command14.Visible = False
		Me.Cursor = System.Windows.Forms.Cursors.Default

	End Sub

End Class
