' Finds the earth electrodes near a marked point on the map and works out their combined
' resistance, grouping electrodes that are joined through low-voltage lines. Command15 snaps the
' marker to a low-voltage line end and collects electrodes within 0.5 km into EFNo, sorted by
' distance. It then walks the connected lines from each seed using a stack of endpoints, sums 1/R0
' for each group, writes rows to DGV1 and draws the walked lines. The fields EFNo, EFN, Glp and
' ESelDNo carry that result to Command17, so Command17 must run after Command15 to export the
' per-electrode list. Command16 copies the grid as it stands.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Holds -1 when no line end lay within six pixels of the marker; otherwise it is the LoWnP
	''' column of the snapped line.
	''' </summary>
	Dim ESelLoNo As Integer = -1 '抵抗値を算出したい低圧線番号
	''' <summary>
	''' Rows for each electrode: 0 is the EDt index and 1 the distance class (3 within 0.3 km, 2
	''' within 0.5 km, plus 10 once handled). Row 2 is the distance in metres and row 3 the SelEDt
	''' offset index used with XYZ. Row 4 is the group number: positive when counted, negative when
	''' only seen at a group point, 0 when ungrouped.
	''' </summary>
	Dim EFNo(,) As Integer '極に影響を与える線ｸﾞﾙ用電力線番号
	''' <summary>
	''' Holds the last used column of EFNo rather than a count, so -1 means no electrode was found.
	''' </summary>
	Dim EFN As Integer '   〃      〃      の個数
	''' <summary>
	''' Pole number of the snapped point from DentyuNo; Command17 writes it on its first line.
	''' </summary>
	Dim ESelDNo As String
	''' <summary>
	''' Number of groups labelled so far; Command17 walks groups 1 to Glp and then 0 down to -Glp.
	''' </summary>
	Dim Glp As Short
    Public Shape1_3_FillColor As System.Drawing.Color

	Private Sub Command15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command15.Click
		Dim Xe1, Yn1 As Double
		Dim Ca As Integer
        Dim Tk(1) As Single
        Dim Tkk(1, 500) As Single
        Dim Tf As Boolean
        Dim Ue() As Boolean
        Dim us, Pi1, Pi2, Pe1, Pe2 As Short
        Dim uen As Integer
        Dim uens As Short
        Dim Tx, Ty As Single
        Dim Cg As Integer
        Dim cl As Drawing.Color

        Dim gqa As Drawing.Graphics
        gqa = AutoGraphics(Picture1)

        If MapSiz >= 11 Then
            MsgBox("マップサイズをZ17より大きくした場合周辺の低圧線情報が不足し正しい抵抗値を計算できません" + vbNewLine + "マップサイズを縮小してから「抵抗値検索」を押してください。")
            gqa.Dispose()
            Exit Sub
        End If
        HiLoPr()    '高低圧線クラス判別
        Dim far As Font = New Font("ＭＳ Ｐゴシック", 9, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Dim Sp, Slp As Single
        Dim Ri1, Ri2, Rm As Integer
        Dim Rmi, Rim As Short
        If LoWN > 0 Then
            ' Gives the marker centre in map units: the shape is offset 6 pixels to its centre,
            ' measured from the middle of the picture and scaled by Xpc and Ypc. Y is subtracted
            ' because screen Y grows downward.
            Xe1 = XE + (Shape1(3).Left + 6 - MapSizX / 2) * Xpc
            Yn1 = YN - (Shape1(3).Top + 6 - MapSizY / 2) * Ypc

            Ri1 = 0
            Do While Ri1 <= LoWN
                If Xe1 + Xpc * 6 > Loxy(4 * LoWnP(2, Ri1)) + XYZ(Math.Abs(LoWnP(0, Ri1)) * 2) / 800000 + 142 And Xe1 - Xpc * 6 < Loxy(4 * LoWnP(2, Ri1)) + XYZ(Math.Abs(LoWnP(0, Ri1)) * 2) / 800000 + 142 _
                   And Yn1 + Ypc * 6 > Loxy(1 + 4 * LoWnP(2, Ri1)) + XYZ(Math.Abs(LoWnP(0, Ri1)) * 2 + 1) / 1200000 + 42 And Yn1 - Ypc * 6 < Loxy(1 + 4 * LoWnP(2, Ri1)) + XYZ(Math.Abs(LoWnP(0, Ri1)) * 2 + 1) / 1200000 + 42 Then
                    Xe1 = Loxy(4 * LoWnP(2, Ri1)) + 142
                    Yn1 = Loxy(1 + 4 * LoWnP(2, Ri1)) + 42
                    Shape1_3_FillColor = Color.FromArgb(160, 128, 255, 128)
                    Ca = Math.Abs(LoWnP(0, Ri1))
                    Exit Do
                ElseIf Xe1 + Xpc * 6 > Loxy(2 + 4 * LoWnP(2, Ri1)) + XYZ(LoWnP(1, Ri1) * 2) / 800000 + 142 And Xe1 - Xpc * 6 < Loxy(2 + 4 * LoWnP(2, Ri1)) + XYZ(LoWnP(1, Ri1) * 2) / 800000 + 142 _
                   And Yn1 + Ypc * 6 > Loxy(3 + 4 * LoWnP(2, Ri1)) + XYZ(LoWnP(1, Ri1) * 2 + 1) / 1200000 + 42 And Yn1 - Ypc * 6 < Loxy(3 + 4 * LoWnP(2, Ri1)) + XYZ(LoWnP(1, Ri1) * 2 + 1) / 1200000 + 42 Then
                    Xe1 = Loxy(2 + 4 * LoWnP(2, Ri1)) + 142
                    Yn1 = Loxy(3 + 4 * LoWnP(2, Ri1)) + 42
                    Shape1_3_FillColor = Color.FromArgb(160, 128, 255, 128)
                    Ca = LoWnP(1, Ri1)
                    Exit Do
                End If
                Ri1 = Ri1 + 1
            Loop
            ' The loop only leaves Ri1 at LoWN+1 when no Exit Do fired; the marker then turns
            ' faint red and no line seeds group 1.
            If Ri1 = LoWN + 1 Then
                Shape1_3_FillColor = Color.FromArgb(32, 255, 0, 0)
                ESelLoNo = -1
            Else
                ESelLoNo = Ri1
            End If
        End If
		Shape1_Vew()
		ESelDNo = DentyuNo(Xe1, Yn1)
		' Puts the offset back after the pole lookup, so distances are measured to the drawn
		' position.
		Xe1 = Xe1 + XYZ(Ca * 2) / 800000
		Yn1 = Yn1 + XYZ(Ca * 2 + 1) / 1200000
		Glp = 0
		' Kilometres per degree of longitude at this latitude, while a degree of latitude uses a
		' flat 111.11 km; 0.002 degrees north gives 0.222 km.
		Slp = 111.11 * Math.Cos(Yn1 * 3.141593F / 180) ' 3.1415926535897932384626433832795
		If SelEDtN = -1 Then
			far.Dispose()
			gqa.Dispose()
			Exit Sub
		End If
        EFN = -1
        ReDim EFNo(4, 0)
        For Ri1 = 0 To SelEDtN
            ' Gives the planar distance in km between the electrode (shifted like the line ends)
            ' and the snapped point.
            Sp = Math.Sqrt((Math.Abs(EDt(SelEDt(1, Ri1)).x + XYZ(SelEDt(0, Ri1) * 2) / 800000 + 142 - Xe1) * Slp) ^ 2 + (Math.Abs(EDt(SelEDt(1, Ri1)).y + XYZ(SelEDt(0, Ri1) * 2 + 1) / 1200000 + 42 - Yn1) * 111.11) ^ 2)
            ' Keeps only electrodes within 0.5 km; for example 0.222 km is stored as class 3 with
            ' a distance of 222 m.
            If Sp <= 0.3 Then
                EFN = EFN + 1
                ReDim Preserve EFNo(4, EFN)
                EFNo(1, EFN) = 3
                EFNo(0, EFN) = SelEDt(1, Ri1)
                EFNo(2, EFN) = Sp * 1000
                EFNo(3, EFN) = SelEDt(0, Ri1)
            ElseIf Sp <= 0.5 Then
                EFN = EFN + 1
                ReDim Preserve EFNo(4, EFN)
                EFNo(1, EFN) = 2
                EFNo(0, EFN) = SelEDt(1, Ri1)
                EFNo(2, EFN) = Sp * 1000
                EFNo(3, EFN) = SelEDt(0, Ri1)
            End If
        Next
        For Ri1 = 0 To EFN - 1
            Rmi = Ri1
            Rim = EFNo(2, Rmi)
            ReDim Preserve EFNo(4, EFN + 1)
            For Ri2 = Ri1 + 1 To EFN
                If Rim > EFNo(2, Ri2) Then
                    Rim = EFNo(2, Ri2)
                    Rmi = Ri2
                End If
            Next
            For Rm = 0 To 3
                EFNo(Rm, EFN + 1) = EFNo(Rm, Ri1)
                EFNo(Rm, Ri1) = EFNo(Rm, Rmi)
                EFNo(Rm, Rmi) = EFNo(Rm, EFN + 1)
            Next
        Next
        ReDim Preserve EFNo(4, EFN)
        ' Visited flags, so each low-voltage line is drawn and walked at most once.
        ReDim Ue(LoWN)
        us = 2
        ' Colour index for the current row: us=2 gives 3+8=11. For us from 8 to 15 the +8 drops,
        ' giving darker colours. Row us-2 of the grid belongs to this colour.
        uen = QBColor(us Mod 6 + 1 + (((us \ 8) + 1) Mod 2) * 8)
        ' Seeds group 1 from both ends of the snapped line: both endpoints are pushed on the Tkk
        ' stack (uens=2) and the line is drawn in style 1.
        If ESelLoNo >= 0 Then
            DGV1.RowCount = us - 1
            DGV1(0, us - 2).Value = "グループ1"
            DGV1(0, us - 2).Style.ForeColor = ColorTranslator.FromOle(uen)
            Glp = 1
            Tf = True
            Tkk(0, 0) = Loxy(4 * LoWnP(2, ESelLoNo))
            Tkk(1, 0) = Loxy(1 + 4 * LoWnP(2, ESelLoNo))
            Tkk(0, 1) = Loxy(2 + 4 * LoWnP(2, ESelLoNo))
            Tkk(1, 1) = Loxy(3 + 4 * LoWnP(2, ESelLoNo))
            uens = 2
            Ue(ESelLoNo) = True
            Pi1 = (Loxy(4 * LoWnP(2, ESelLoNo)) + XYZ(Math.Abs(LoWnP(0, ESelLoNo)) * 2) / 800000 + 142 - Xmin) / Xpc
            Pi2 = (YMax - Loxy(1 + 4 * LoWnP(2, ESelLoNo)) - XYZ(Math.Abs(LoWnP(0, ESelLoNo)) * 2 + 1) / 1200000 - 42) / Ypc
            Pe1 = (Loxy(2 + 4 * LoWnP(2, ESelLoNo)) + XYZ(LoWnP(1, ESelLoNo) * 2) / 800000 + 142 - Xmin) / Xpc
            Pe2 = (YMax - Loxy(3 + 4 * LoWnP(2, ESelLoNo)) - XYZ(LoWnP(1, ESelLoNo) * 2 + 1) / 1200000 - 42) / Ypc
            Pic_lin(gqa, Pe1, Pe2, 1, Pi1, Pi2, uen)
        Else
            ' Setting us to 1 lets the first seed found below raise it to 2 and write grid row 0.
            us = 1
        End If
        ' Each pass drains the endpoint stack for one group, writes that group's totals, then
        ' seeds the next group. The loop ends when no seed is found and uens stays 0.
        Do
            If uens > 0 Then
                Do While uens > 0
                    uens = uens - 1
                    For Ri1 = 0 To EFN
                        ' An electrode at exactly this endpoint is counted if it is shared (Syu
                        ' bit 4), has an R1 value, or, when Check4 is ticked, is of kind 2.
                        If EFNo(1, Ri1) < 11 And EDt(EFNo(0, Ri1)).x = Tkk(0, uens) And EDt(EFNo(0, Ri1)).y = Tkk(1, uens) And ((EDt(EFNo(0, Ri1)).Syu And 4) > 0 Or EDt(EFNo(0, Ri1)).R1 > 0 Or Check4.CheckState = System.Windows.Forms.CheckState.Checked And (EDt(EFNo(0, Ri1)).Syu And 3) = 2) Then
                            If Ri1 < EFN Then
                                ' If the next entry in distance order sits at the same point and
                                ' is shared while this one is not, this one is skipped so that the
                                ' shared one gets counted.
                                If (EDt(EFNo(0, Ri1)).Syu And 4) = 0 And EFNo(1, Ri1 + 1) < 11 And EDt(EFNo(0, Ri1 + 1)).x = Tkk(0, uens) And EDt(EFNo(0, Ri1 + 1)).y = Tkk(1, uens) And (EDt(EFNo(0, Ri1 + 1)).Syu And 4) > 0 Then
                                    Continue For
                                End If
                            End If
                            If EDt(EFNo(0, Ri1)).R0 > 0 Then
                                ' Conductances add as parallel resistors; Tk(0) only takes
                                ' electrodes within 0.3 km.
                                If EFNo(1, Ri1) = 3 Then Tk(0) = Tk(0) + 1 / EDt(EFNo(0, Ri1)).R0
                                Tk(1) = Tk(1) + 1 / EDt(EFNo(0, Ri1)).R0
                            End If
                            EFNo(1, Ri1) = EFNo(1, Ri1) + 10
                            If Tf = True Then EFNo(4, Ri1) = Glp
                            ' Leaving the loop here counts at most one electrode for each popped
                            ' endpoint.
                            Exit For
                        ElseIf EFNo(1, Ri1) < 11 And EDt(EFNo(0, Ri1)).x = Tkk(0, uens) And EDt(EFNo(0, Ri1)).y = Tkk(1, uens) And (EDt(EFNo(0, Ri1)).Syu And 3) = 2 Then
                            If Tf = True Then EFNo(4, Ri1) = Glp * -1
                            EFNo(1, Ri1) = EFNo(1, Ri1) + 10
                        End If
                    Next
                    Tx = Tkk(0, uens)
                    Ty = Tkk(1, uens)
                    If LoWN > 0 Then
                        For Ri1 = 0 To LoWN
                            ' Lines are matched by exact equality of stored coordinates. A
                            ' matching unvisited line is drawn and marked, and its far end
                            ' overwrites the popped slot and is pushed.
                            If Tx = Loxy(4 * LoWnP(2, Ri1)) And Ty = Loxy(1 + 4 * LoWnP(2, Ri1)) And Not Ue(Ri1) Then
                                Pi1 = (Loxy(4 * LoWnP(2, Ri1)) + XYZ(Math.Abs(LoWnP(0, Ri1)) * 2) / 800000 + 142 - Xmin) / Xpc
                                Pi2 = (YMax - Loxy(1 + 4 * LoWnP(2, Ri1)) - XYZ(Math.Abs(LoWnP(0, Ri1)) * 2 + 1) / 1200000 - 42) / Ypc
                                Pe1 = (Loxy(2 + 4 * LoWnP(2, Ri1)) + XYZ(LoWnP(1, Ri1) * 2) / 800000 + 142 - Xmin) / Xpc
                                Pe2 = (YMax - Loxy(3 + 4 * LoWnP(2, Ri1)) - XYZ(LoWnP(1, Ri1) * 2 + 1) / 1200000 - 42) / Ypc
                                Pic_lin(gqa, Pe1, Pe2, 2, Pi1, Pi2, uen)
                                Ue(Ri1) = True
                                Tkk(0, uens) = Loxy(2 + 4 * LoWnP(2, Ri1))
                                Tkk(1, uens) = Loxy(3 + 4 * LoWnP(2, Ri1))
                                uens = uens + 1
                                ' A group seeded from an electrode gets a group name and number
                                ' only once some line joins it; Cg points back to that seed
                                ' electrode.
                                If Tf = False Then
                                    DGV1(0, us - 2).Value = "グループ" & Glp + 1
                                    DGV1(0, us - 2).Style.ForeColor = ColorTranslator.FromOle(uen)
                                    Glp = Glp + 1
                                    Tf = True
                                    EFNo(4, Cg) = Glp
                                End If
                            ElseIf Tx = Loxy(2 + 4 * LoWnP(2, Ri1)) And Ty = Loxy(3 + 4 * LoWnP(2, Ri1)) And Not Ue(Ri1) Then
                                Pi1 = (Loxy(4 * LoWnP(2, Ri1)) + XYZ(Math.Abs(LoWnP(0, Ri1)) * 2) / 800000 + 142 - Xmin) / Xpc
                                Pi2 = (YMax - Loxy(1 + 4 * LoWnP(2, Ri1)) - XYZ(Math.Abs(LoWnP(0, Ri1)) * 2 + 1) / 1200000 - 42) / Ypc
                                Pe1 = (Loxy(2 + 4 * LoWnP(2, Ri1)) + XYZ(LoWnP(1, Ri1) * 2) / 800000 + 142 - Xmin) / Xpc
                                Pe2 = (YMax - Loxy(3 + 4 * LoWnP(2, Ri1)) - XYZ(LoWnP(1, Ri1) * 2 + 1) / 1200000 - 42) / Ypc
                                Pic_lin(gqa, Pe1, Pe2, 2, Pi1, Pi2, uen)
                                Ue(Ri1) = True
                                Tkk(0, uens) = Loxy(4 * LoWnP(2, Ri1))
                                Tkk(1, uens) = Loxy(1 + 4 * LoWnP(2, Ri1))
                                uens = uens + 1
                                If Tf = False Then
                                    DGV1(0, us - 2).Value = "グループ" & Glp + 1
                                    DGV1(0, us - 2).Style.ForeColor = ColorTranslator.FromOle(uen)
                                    Glp = Glp + 1
                                    Tf = True
                                    EFNo(4, Cg) = Glp
                                End If
                            End If
                        Next
                    End If
                Loop
                ' Writes the parallel resistance: R0 values 20 and 30 give 1/(0.05+0.0333)=12.0,
                ' and "-" appears when nothing was counted.
                If Tk(0) > 0 Then
                    DGV1(1, us - 2).Value = VB6.Format(1 / Tk(0), "##0.0")
                Else
                    DGV1(1, us - 2).Value = "-"
                End If
                DGV1(1, us - 2).Style.ForeColor = ColorTranslator.FromOle(QBColor(0))
                If Tk(1) > 0 Then
                    DGV1(2, us - 2).Value = VB6.Format(1 / Tk(1), "##0.0")
                Else
                    DGV1(2, us - 2).Value = "-"
                End If
                DGV1(2, us - 2).Style.ForeColor = ColorTranslator.FromOle(QBColor(0))
                ' Clears the sums and the flag so the next group starts fresh.
                Tk(0) = 0 : Tk(1) = 0 : Tf = False
            End If
            ' The nearest unhandled qualifying electrode seeds the next group; its row shows the
            ' pole number until a line joins it.
            For Ri1 = 0 To EFN
                If EFNo(1, Ri1) < 11 And ((EDt(EFNo(0, Ri1)).Syu And 4) > 0 Or EDt(EFNo(0, Ri1)).R1 > 0 Or Check4.CheckState = System.Windows.Forms.CheckState.Checked And (EDt(EFNo(0, Ri1)).Syu And 3) = 2) Then
                    If EDt(EFNo(0, Ri1)).R0 > 0 Then
                        If EFNo(1, Ri1) = 3 Then Tk(0) = Tk(0) + 1 / EDt(EFNo(0, Ri1)).R0
                        Tk(1) = Tk(1) + 1 / EDt(EFNo(0, Ri1)).R0
                    End If
                    Cg = Ri1
                    EFNo(1, Ri1) = EFNo(1, Ri1) + 10
                    uens = 1
                    Tkk(0, 0) = EDt(EFNo(0, Ri1)).x
                    Tkk(1, 0) = EDt(EFNo(0, Ri1)).y
                    us = us + 1 : uen = QBColor(us Mod 6 + 1 + (((us \ 8) + 1) Mod 2) * 8)
                    DGV1.RowCount = us - 1
                    DGV1(0, us - 2).Value = DentyuNo(Tkk(0, 0) + 142, Tkk(1, 0) + 42)
                    Exit For
                End If
            Next
        Loop While uens = 1
        ' Each leftover electrode gets its own row with its own R0, placed in column 1 only when
        ' it lies within 0.3 km.
        For Ri1 = 0 To EFN
            If EFNo(1, Ri1) < 11 Then
                uens = 1
                Tkk(0, 0) = EDt(EFNo(0, Ri1)).x
                Tkk(1, 0) = EDt(EFNo(0, Ri1)).y
                us = us + 1 : uen = QBColor(us Mod 6 + 1 + (((us \ 8) + 1) Mod 2) * 8)
                DGV1.RowCount = us - 1
                DGV1(0, us - 2).Value = DentyuNo(Tkk(0, 0) + 142, Tkk(1, 0) + 42)
                If EDt(EFNo(0, Ri1)).R0 > 0 Then
                    If EFNo(1, Ri1) = 3 Then DGV1(1, us - 2).Value = CStr(EDt(EFNo(0, Ri1)).R0)
                    DGV1(2, us - 2).Value = CStr(EDt(EFNo(0, Ri1)).R0)
                End If
                EFNo(1, Ri1) = EFNo(1, Ri1) + 10
            End If
            ' Labels, in red beside each electrode on the picture, the R0 of group-1 electrodes.
            If EFNo(4, Ri1) = 1 And EDt(EFNo(0, Ri1)).R0 > 0 Then
                Pi1 = (EDt(EFNo(0, Ri1)).x + XYZ(EFNo(3, Ri1) * 2) / 800000 + 142 - Xmin) / Xpc
                Pi2 = (YMax - EDt(EFNo(0, Ri1)).y - XYZ(EFNo(3, Ri1) * 2 + 1) / 1200000 - 42) / Ypc
                cl = ColorTranslator.FromOle(QBColor(12))
                TextOut(gqa, Pi1 + 10, Pi2 + 2, CStr(EDt(EFNo(0, Ri1)).R0), far, cl)
            End If
        Next

        Picture1.Refresh()
		Shape1_Vew()

        far.Dispose()
        gqa.Dispose()
    End Sub
    ''' <summary>
    ''' Copies the grid to the clipboard as tab-separated text: the header of column 0, then the
    ''' three cells of each row.
    ''' </summary>
    Private Sub Command16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command16.Click
        Dim Cpy As String
        Dim Ri, Rj As Short
        Cpy = (DGV1.Columns.Item(0).HeaderText)
        My.Computer.Clipboard.Clear()
        Cpy = Cpy & vbNewLine
        For Ri = 0 To DGV1.RowCount - 1
            Cpy = Cpy & DGV1(0, Ri).Value
            For Rj = 1 To 2
                Cpy = Cpy & vbTab & DGV1(Rj, Ri).Value
            Next
            Cpy = Cpy & vbNewLine
        Next
        My.Computer.Clipboard.SetText(Cpy)
    End Sub
    ''' <summary>
    ''' Exports every electrode in EFNo as tab-separated rows: groups 1 to Glp first, then 0 down to
    ''' -Glp, so ungrouped and uncounted ones come last. Within a group the rows keep the sorted
    ''' distance order.
    ''' </summary>
    Private Sub Command17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Click
        Dim Cpy As String
        Dim Ri, Rj, Rk As Short
        ' Index 0 is left unset, so a Kubn of 0 adds empty text.
        Dim Syubetu(5) As String
        Syubetu(1) = "新規"
        Syubetu(2) = "変更"
        Syubetu(3) = "改修"
        Syubetu(4) = "定期測定"
        Syubetu(5) = "その他"

        My.Computer.Clipboard.Clear()
        Cpy = "新設極" & vbTab & ESelDNo & vbNewLine
        Cpy = Cpy & "電柱No" & vbTab & "距離" & vbTab & "単独値(Ω)" & vbTab & "種別" & vbTab & "グループNo" & vbTab & "単共" & vbTab & "共同値" & vbTab & "接続区分" & vbTab & "接地極種別" & vbTab & "測定区分" & vbNewLine
        For Ri = 1 To Glp
            For Rj = 0 To EFN
                If EFNo(4, Rj) = Ri Then
                    ' The low two Syu bits pick one letter: 0 gives Z, 1 gives A, 2 gives B and 3
                    ' gives D.
                    Cpy = Cpy & DentyuNo(EDt(EFNo(0, Rj)).x + 142, EDt(EFNo(0, Rj)).y + 42) & vbTab & EFNo(2, Rj) & vbTab & EDt(EFNo(0, Rj)).R0 & vbTab & Mid("ZABD", (EDt(EFNo(0, Rj)).Syu And 3) + 1, 1) & vbTab & EFNo(4, Rj) & vbTab
                    If (EDt(EFNo(0, Rj)).Syu And 4) = 0 Then
                        Cpy = Cpy & " 単" & vbTab
                    Else
                        Cpy = Cpy & " 共" & vbTab
                    End If
                    Cpy = Cpy & EDt(EFNo(0, Rj)).R1 & vbTab
                    For Rk = 0 To 5
                        ' Adds one letter for each set bit 0 to 5 of Setu, in bit order.
                        If (EDt(EFNo(0, Rj)).Setu And 2 ^ Rk) > 0 Then
                            Cpy = Cpy & Mid("PLTKAE", Rk + 1, 1)
                        End If
                    Next
                    Cpy = Cpy & vbTab
                    ' Bits 3 to 7 of Syu, shifted down to n, are written as Chr(64+n), so 1 gives
                    ' A and 2 gives B; 0 is written as "0".
                    If (EDt(EFNo(0, Rj)).Syu And 248) = 0 Then
                        Cpy = Cpy & "0" & vbTab
                    Else
                        Cpy = Cpy & Chr(64 + (EDt(EFNo(0, Rj)).Syu And 248) \ 8) & vbTab
                    End If
                    Cpy = Cpy & Syubetu(EDt(EFNo(0, Rj)).Kubn) & vbNewLine
                End If
            Next
        Next
        ' Uses the same row format for ungrouped entries and for those seen at group points
        ' without being counted.
        For Ri = 0 To -Glp Step -1
            For Rj = 0 To EFN
                If EFNo(4, Rj) = Ri Then
                    Cpy = Cpy & DentyuNo(EDt(EFNo(0, Rj)).x + 142, EDt(EFNo(0, Rj)).y + 42) & vbTab & EFNo(2, Rj) & vbTab & EDt(EFNo(0, Rj)).R0 & vbTab & Mid("ZABD", (EDt(EFNo(0, Rj)).Syu And 3) + 1, 1) & vbTab & EFNo(4, Rj) & vbTab
                    If (EDt(EFNo(0, Rj)).Syu And 4) = 0 Then
                        Cpy = Cpy & " 単" & vbTab
                    Else
                        Cpy = Cpy & " 共" & vbTab
                    End If
                    Cpy = Cpy & EDt(EFNo(0, Rj)).R1 & vbTab
                    For Rk = 0 To 5
                        If (EDt(EFNo(0, Rj)).Setu And 2 ^ Rk) > 0 Then
                            Cpy = Cpy & Mid("PLTKAE", Rk + 1, 1)
                        End If
                    Next
                    Cpy = Cpy & vbTab
                    If (EDt(EFNo(0, Rj)).Syu And 248) = 0 Then
                        Cpy = Cpy & "0" & vbTab
                    Else
                        Cpy = Cpy & Chr(64 + (EDt(EFNo(0, Rj)).Syu And 248) \ 8) & vbTab
                    End If
                    Cpy = Cpy & Syubetu(EDt(EFNo(0, Rj)).Kubn) & vbNewLine
                End If
            Next
        Next
        My.Computer.Clipboard.SetText(Cpy)
    End Sub
End Class
