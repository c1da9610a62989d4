Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Text
Imports System.Math
Imports System.Security
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Module Module1

    ''' <summary>
    ''' Each byte above 128 starts a two-byte pair, and both bytes are rewritten in place by the
    ''' standard JIS row/cell to Shift_JIS arithmetic. Other bytes are left as they are, and the
    ''' whole array is then decoded with code page 932. The caller's array holds the converted bytes
    ''' afterwards.
    ''' </summary>
    Public Function EUC_SJis(ByRef Eu_In() As Byte) As String
        Dim pos As Integer
        Do
            ' Example: the pair 176,161 becomes 15 and 33. Because 15 is odd the trail becomes
            ' 159, and the lead (15 And 254)/2 = 7 is below 31, so it becomes 136, giving 136,159.
            If Eu_In(pos) > 128 Then
                Eu_In(pos) = CByte((Eu_In(pos) And 127) - 33)
                Eu_In(pos + 1) = CByte(Eu_In(pos + 1) And 127)
                ' The parity of the zero-based row picks the trail offset. Even rows map cells to
                ' 64..126 and 128..158, skipping 127; odd rows map them to 159..252.
                If (Eu_In(pos) And 1) = 0 Then
                    Eu_In(pos + 1) = CByte(Eu_In(pos + 1) + 31)
                    If Eu_In(pos + 1) >= 127 Then
                        Eu_In(pos + 1) = CByte(Eu_In(pos + 1) + 1)
                    End If
                Else
                    Eu_In(pos + 1) = CByte(Eu_In(pos + 1) + 126)
                End If
                Eu_In(pos) = CByte(Int((Eu_In(pos) And 254) / 2))
                ' Rows that halve to 0..30 take leads 129..159. Higher rows jump past the gap to
                ' leads from 224 (31 + 193).
                If Eu_In(pos) >= 31 Then
                    Eu_In(pos) = CByte(Eu_In(pos) + 193)
                Else
                    Eu_In(pos) = CByte(Eu_In(pos) + 129)
                End If
                pos = pos + 2
            Else
                pos = pos + 1
            End If
        Loop While pos < UBound(Eu_In, 1)
        Return System.Text.Encoding.GetEncoding(932).GetString(Eu_In)
    End Function

    ''' <summary>
    ''' Copies the text outside each ESC $ B run unchanged and drops the escape sequences. Inside a
    ''' run it converts each two-character pair with the same arithmetic as EUC_SJis, without
    ''' stripping a high bit.
    ''' </summary>
    Public Function JIS_SJis(ByRef JIS As String) As String
        Dim result As String
        Dim startPos, k As Integer
        Dim pos As Integer = 1
        result = ""
        Do
            startPos = InStr(pos, JIS, Chr(27) & "$B")
            If startPos = 0 Then
                result = result & Mid(JIS, pos)
                Exit Do
            End If
            result = result & Mid(JIS, pos, startPos - pos)
            ' ESC (J or ESC (B ends the kanji run; without one it runs to the end of the text.
            pos = InStr(startPos, JIS, Chr(27) & "(") : If pos = 0 Then pos = Len(JIS) + 1
            ' pos now points past the three-character ESC ( x sequence. Example: for "A", ESC$B,
            ' "0!", ESC(B, "C", startPos is 2, the ESC ( is at 7 and pos becomes 10. buf then
            ' holds 48,33, converted to 136,159, and scanning resumes at "C". With no terminator
            ' pos becomes Len+4, so the run reaches the last character and the next InStr ends the
            ' loop.
            pos = pos + 3
            If startPos + 5 < pos Then
                Dim buf(pos - startPos - 7) As Byte
                For k = 0 To pos - startPos - 7 Step 2
                    ' Mid is 1-based, so the run's first character sits at startPos+3, after ESC $
                    ' B. The run spans pos-startPos-6 characters.
                    buf(k) = CByte(Asc(Mid(JIS, startPos + 3 + k, 1)) - 33)
                    buf(k + 1) = CByte(Asc(Mid(JIS, startPos + 4 + k, 1)))
                    If (buf(k) And 1) = 0 Then
                        buf(k + 1) = CByte(buf(k + 1) + 31)
                        If buf(k + 1) >= 127 Then
                            buf(k + 1) = CByte(buf(k + 1) + 1)
                        End If
                    Else
                        buf(k + 1) = CByte(buf(k + 1) + 126)
                    End If
                    buf(k) = CByte(Int((buf(k) And 254) / 2))
                    If buf(k) >= 31 Then
                        buf(k) = CByte(buf(k) + 193)
                    Else
                        buf(k) = CByte(buf(k) + 129)
                    End If
                Next
                result = result & System.Text.Encoding.GetEncoding(932).GetString(buf)
            End If
        Loop
        Return result
    End Function

    ''' <summary>
    ''' Draws up to two overlays on Form2.Picture1. First comes either a degree grid (MeLin) or a
    ''' 256-pixel tile grid (TMeshi). Then come either the MesyuNo/MesyuDT records or the
    ''' Hosyu.RaiMesyu grid as coloured boxes, and finally HosyuPoint is called.
    ''' </summary>
    Public Sub MesLien()
        Dim rightX, leftX, bottomY, topY As Double
        Dim rowEnd, colEnd, row, boxMode As Integer
        Dim colStart, rowStart As Single
        Dim sums(1) As Integer
        Dim dx, colorIdx, dy, green, unit, period, red, blue As Short
        Dim n As Integer
        Dim palette(20) As Integer
        Dim lonVal, latVal As Double
        Dim labelFont As Font = New Font("ＭＳ Ｐゴシック", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Dim textColor As Color
        Dim px, tx, ty, py As Short
        Dim gridPen As Pen
        Dim textBrush As Brush
        Dim g As Graphics = My.Forms.Form2.AutoGraphics(My.Forms.Form2.Picture1)

        ' Map types 5, 6, 11, 15 and 26 get yellow lines and text (QBColor 14); all others get
        ' green (QBColor 2).
        If GR3D <> 5 And GR3D <> 6 And GR3D <> 11 And GR3D <> 15 And GR3D <> 26 Then
            gridPen = New Pen(ColorTranslator.FromOle(QBColor(2)), 1)
            textBrush = New SolidBrush(ColorTranslator.FromOle(QBColor(2)))
        Else
            gridPen = New Pen(ColorTranslator.FromOle(QBColor(14)), 1)
            textBrush = New SolidBrush(ColorTranslator.FromOle(QBColor(14)))
        End If

        If My.Forms.Form2.MeLin.Checked And Sizu >= 0 And Sizu <= 13 Then
            ' unit is the number of divisions per degree of longitude, and period is the count
            ' between solid lines; latitude uses 1.5 times unit per degree. Example: Sizu 2 gives
            ' lines every 1/8° of longitude and 1/12° of latitude, solid at each whole degree.
            ' Sizu 5 gives 1/80° and 1/120°, solid every tenth line.
            If Sizu > 3 And Sizu <= 9 Then
                unit = 80
                period = 10
            ElseIf Sizu > 9 Then
                unit = 800
                period = 10
            Else
                unit = 8
                period = 8
            End If
            ' These are the edges of the visible area in degrees, taken from the centre XE,YN and
            ' the degrees per pixel Xpc,Ypc. The mesh branches below repeat the same conversion.
            topY = YN + MapSizY / 2 * Ypc
            leftX = XE - MapSizX / 2 * Xpc
            bottomY = YN - MapSizY / 2 * Ypc
            rightX = XE + MapSizX / 2 * Xpc
            boxMode = 1
            labelFont = VB6.FontChangeSize(labelFont, 8 + Sizu * 2)
            ' Starting at Int()+1 draws only lines strictly inside the left edge. Each label is
            ' the line's index within its period, placed half a cell to the right of the line.
            For lonVal = Int(leftX * unit) + 1 To Int(rightX * unit)
                If lonVal Mod period = 0 Then
                    gridPen.DashStyle = DashStyle.Solid
                Else
                    gridPen.DashStyle = DashStyle.Dash
                End If
                px = CShort((lonVal / unit - leftX) / Xpc)
                g.DrawLine(gridPen, px, 0, px, MapSizY)
                g.DrawString(CStr(lonVal Mod period), labelFont, textBrush, CSng(px + 0.5 / unit / Xpc), 10)
            Next
            ' Latitude indices count steps of 1/(1.5·unit) degrees, so converting back divides by
            ' 1.5 and by unit before measuring down from topY.
            For latVal = Int(bottomY * 1.5 * unit) + 1 To Int(topY * 1.5 * unit)
                If latVal Mod period = 0 Then
                    gridPen.DashStyle = DashStyle.Solid
                Else
                    gridPen.DashStyle = DashStyle.Dash
                End If
                py = CShort((topY - latVal / 1.5 / unit) / Ypc)
                g.DrawLine(gridPen, 0, py, MapSizX, py)
                g.DrawString(CStr(latVal Mod period), labelFont, textBrush, 2, CSng(py - 0.5 / 1.5 / unit / Ypc))
            Next
        ElseIf My.Forms.Form2.TMeshi.Checked And GR3D > 3 Then
            Dim fracX, fracY As Double
            ' Only the fractional parts of the lX and lY results are used: they shift the
            ' 256-pixel lines from the picture centre by fracX·256 and fracY·256 pixels. D_Gps
            ' holds the offset stored by Hyouji2, and zoom Sizu+7 matches what Hyouji2 passes to
            ' B_GIS.
            Dim tileX As Double = Google.lX(MxE + D_Gps(0), CShort(Sizu + 7))
            Dim tileY As Double = Google.lY(MyN + D_Gps(1), CShort(Sizu + 7))
            fracX = tileX - Int(tileX)
            fracY = tileY - Int(tileY)
            gridPen.DashStyle = DashStyle.Dash
            ' The bounds reach from the picture centre out to both edges. Example: MapSizX 640 and
            ' fracX 0.25 give n from -1 to 1, with lines at x 0, 256 and 512.
            For n = (MapSizX / 2 - 256 * fracX) \ 256 * -1 To (MapSizX / 2 - 256 * (1 - fracX)) \ 256 + 1
                px = CShort(MapSizX / 2 + n * 256 - fracX * 256)
                g.DrawLine(gridPen, px, 0, px, MapSizY)
            Next
            For n = (MapSizY / 2 - 256 * fracY) \ 256 * -1 To (MapSizY / 2 - 256 * (1 - fracY)) \ 256 + 1
                py = CShort(MapSizY / 2 + n * 256 - fracY * 256)
                g.DrawLine(gridPen, 0, py, MapSizX, py)
            Next
            ' Labels one cell's width in metres, using 111.11 km per degree scaled by the cosine
            ' of the latitude. Example: Xpc 0.001 at latitude 35 gives about 23,300 m.
            g.DrawString(Format(256 * Xpc * 111.11 * Math.Cos(MyN * 3.14159265358979 / 180) * 1000, "#,##0.0m"), labelFont, textBrush, CSng(MapSizX / 2 - fracX * 256 + 100), 20)
        End If

        ' This record overlay and the Hosyu grid below are exclusive, so at most one data mesh is
        ' drawn per call.
        If Sizu >= 0 And MDTMax > 0 And My.Forms.Form2.MesyuJyo(0).Checked Then
            boxMode = 2
            topY = YN + MapSizY / 2 * Ypc
            leftX = XE - MapSizX / 2 * Xpc
            bottomY = YN - MapSizY / 2 * Ypc
            rightX = XE + MapSizX / 2 * Xpc
            unit = 80
            ' The palette runs from blue at index 0 through green to red at Abs(MColMax) along a
            ' half cosine. RGB clamps the 256 produced at the ends to 255. Abs(MColMax) has to
            ' stay within 20, the palette's last index.
            For n = 0 To Math.Abs(MColMax)
                blue = CShort((Math.Cos(n / Math.Abs(MColMax) * 3.14) + 1) * 128)
                green = CShort(Math.Sin(n / Math.Abs(MColMax) * 3.14) * 256)
                red = CShort((Math.Cos(n / Math.Abs(MColMax) * 3.14) - 1) * -128)
                palette(n) = RGB(red, green, blue)
            Next
            If GR3D = 3 And Sizu < 6 Then
                textColor = ColorTranslator.FromOle(QBColor(14))
            Else
                textColor = ColorTranslator.FromOle(QBColor(1))
            End If
            For n = 0 To MDTMax
                ' The point from Fnx/Fny serves as the cell's lower-left corner, because the boxes
                ' are drawn from it with a negative height. The cell width is Kyori/80 degrees.
                lonVal = Fnx(" " & MesyuNo(n))
                latVal = Fny(" " & MesyuNo(n))
                ' The left and bottom tests compare values rounded to the grid, so cells that
                ' start just outside those edges, and are therefore partly visible, are still
                ' drawn.
                If lonVal * unit >= Int(leftX * unit) And lonVal <= rightX And latVal * unit * 1.5 >= Int(bottomY * unit * 1.5) And latVal <= topY Then
                    ' MesyuDT(n,1) picks the palette colour. Tskc gets that colour at alpha 20;
                    ' BoxStp gets it opaque and one pixel larger in each direction.
                    My.Forms.Form2.Tskc(g, CInt((lonVal - leftX) / Xpc + 0), CInt((topY - latVal) / Ypc - 0), CInt(Int(Kyori / unit / Xpc)), CInt(Int(-Kyori / 1.5 / unit / Ypc)), Color.FromArgb(20, ColorTranslator.FromOle(palette(MesyuDT(n, 1)))))
                    My.Forms.Form2.BoxStp(g, CShort((lonVal - leftX) / Xpc + 0), CShort((topY - latVal) / Ypc - 0), 1, CShort(Kyori / unit / Xpc + 1), CShort(-Kyori / 1.5 / unit / Ypc - 1), palette(MesyuDT(n, 1)))
                    If My.Forms.Form2.MesyuJyo(1).Checked Then
                        ' The text is placed at the cell centre, shifted 10 px left and 5 px up.
                        ' When MColMax is zero or below, values are shown divided by 10, and only
                        ' when MapSiz is above 7.
                        tx = CShort((lonVal - leftX) / Xpc + Int(Kyori / unit / Xpc) / 2 - 10)
                        ty = CShort((topY - latVal) / Ypc - Int(Kyori / 1.5 / unit / Ypc) / 2 - 5)
                        If MColMax > 0 Then
                            My.Forms.Form2.TextOut(g, tx, ty, CStr(MesyuDT(n, 0)), labelFont, textColor)
                        ElseIf MapSiz > 7 Then
                            My.Forms.Form2.TextOut(g, tx, ty, CStr(MesyuDT(n, 0) / 10), labelFont, textColor)
                        End If
                    End If
                End If
            Next
        ElseIf Sizu >= 0 And Hosyu.RaiMsSel > 0 Then
            boxMode = 2
            unit = 80
            topY = YN + MapSizY / 2 * Ypc
            leftX = XE - MapSizX / 2 * Xpc
            bottomY = YN - MapSizY / 2 * Ypc
            rightX = XE + MapSizX / 2 * Xpc
            ' Hosyu.RaiMesyu columns count steps of 1/80° east of 139°, and rows count steps of
            ' 1/120° north of 41° plus 40/120°. Both are clamped to 0..560 and 0..512. Example:
            ' leftX 140.5 gives column 120.
            colStart = Int((leftX - 139) * 80)
            colEnd = CInt(Int((rightX - 139) * 80))
            rowStart = Int((bottomY - 41) * 120) - 40
            rowEnd = CInt(Int((topY - 41) * 120) - 40)
            If colStart < 0 Then colStart = 0
            If rowStart < 0 Then rowStart = 0
            If colEnd > 560 Then colEnd = 560
            If rowEnd > 512 Then rowEnd = 512
            ' palette is passed to Hosyu.RaiHanrei before its entries 0..20 are indexed below.
            Hosyu.RaiHanrei(palette)
            If GR3D = 3 And Sizu < 6 Then
                textColor = ColorTranslator.FromOle(QBColor(14))
            Else
                textColor = ColorTranslator.FromOle(QBColor(1))
            End If
            ' Starting at a multiple of Kyori keeps the blocks on the same Kyori×Kyori boundaries
            ' however the view is panned. Each block sums its cells.
            For n = colStart \ Kyori * Kyori To colEnd Step Kyori
                For row = rowStart \ Kyori * Kyori To rowEnd Step Kyori
                    lonVal = 139 + n / 80
                    latVal = 41 + (row + 40) / 120
                    sums(0) = 0
                    sums(1) = 0
                    For dx = 0 To Kyori - 1
                        For dy = 0 To Kyori - 1
                            ' RaiMsSel picks the layers to read. Values 7 and 8 collect layers 0/1
                            ' and 2/3 as two sums for a ratio. Multiples of 3 add two layers (3
                            ' adds 1 and 0, 6 adds 3 and 2). Other values read one layer (1→0,
                            ' 2→1, 4→2, 5→3).
                            If Hosyu.RaiMsSel = 7 Then
                                sums(0) = sums(0) + Hosyu.RaiMesyu(n + dx, row + dy, 0)
                                sums(1) = sums(1) + Hosyu.RaiMesyu(n + dx, row + dy, 1)
                            ElseIf Hosyu.RaiMsSel = 8 Then
                                sums(0) = sums(0) + Hosyu.RaiMesyu(n + dx, row + dy, 2)
                                sums(1) = sums(1) + Hosyu.RaiMesyu(n + dx, row + dy, 3)
                            ElseIf Hosyu.RaiMsSel Mod 3 = 0 Then
                                sums(0) = sums(0) + Hosyu.RaiMesyu(n + dx, row + dy, Hosyu.RaiMsSel - 2 - Hosyu.RaiMsSel \ 4) + Hosyu.RaiMesyu(n + dx, row + dy, Hosyu.RaiMsSel - 3 - Hosyu.RaiMsSel \ 4)
                            Else
                                sums(0) = sums(0) + Hosyu.RaiMesyu(n + dx, row + dy, Hosyu.RaiMsSel - 1 - Hosyu.RaiMsSel \ 4)
                            End If
                        Next
                    Next
                    ' For 7 and above, the value becomes the first sum's percentage of the total;
                    ' for example, 30 and 10 give 75. A zero total gives 0, so nothing is drawn
                    ' for that block.
                    If Hosyu.RaiMsSel >= 7 Then
                        If sums(0) + sums(1) = 0 Then
                            sums(0) = 0
                        Else
                            sums(0) = CInt(sums(0) / (sums(0) + sums(1)) * 100)
                        End If
                    End If
                    If sums(0) > 0 Then
                        ' The colour is chosen by bins of width RaiHaDt starting at 1, capped at
                        ' index 20. Example: RaiHaDt 5 with sum 12 gives index 2, and sum 200
                        ' gives 20.
                        If sums(0) \ Hosyu.RaiHaDt < 21 Then
                            colorIdx = CShort((sums(0) - 1) \ Hosyu.RaiHaDt)
                        Else
                            colorIdx = 20
                        End If
                        ' The +1/-1 offsets and the -2/+3 size trims inset each box, so
                        ' neighbouring blocks stay apart.
                        My.Forms.Form2.BoxStp(g, CShort((lonVal - leftX) / Xpc + 1), CShort((topY - latVal) / Ypc - 1), CShort(boxMode), CShort(Int(Kyori / unit / Xpc) - 2), CShort(Int(-Kyori / 1.5 / unit / Ypc) + 3), palette(colorIdx))
                        If My.Forms.Form2.RaiMn.Checked Then
                            tx = CShort((lonVal - leftX) / Xpc + Int(Kyori / unit / Xpc) / 2 - 10)
                            ty = CShort((topY - latVal) / Ypc - Int(Kyori / 1.5 / unit / Ypc) / 2 - 5)
                            My.Forms.Form2.TextOut(g, tx, ty, CStr(sums(0)), labelFont, textColor)
                        End If
                    End If
                Next
            Next
        End If
        g.Dispose()
        boxMode = 0
        HosyuPoint()
    End Sub

    ''' <summary>
    ''' Only for MapSvNo 3: it fetches the page for En through Form2.Inet_Str. It returns the text
    ''' from the second "&amp;MAPKEY=" up to the next double quote, prefix included.
    ''' </summary>
    Public Function MapKEY(ByRef En As String) As String
        Dim page, url As String
        Dim pos(1) As Integer
        If MapSvNo < 3 Then
            Return ""
        Else
            url = "http://www.mapfan.com/MFW/A4Map.jsp?MAP=" & En & "&ZM=6&CENTERICON=R&Drct=Y&PrfCd=03&MAPKEY=1"
            page = My.Forms.Form2.Inet_Str(url)
            pos(0) = InStr(page, "&MAPKEY=")
            ' The first occurrence is skipped. If either search finds nothing, pos(0) is 0 and an
            ' empty string is returned.
            pos(0) = InStr(pos(0) + 1, page, "&MAPKEY=")
            pos(1) = InStr(pos(0) + 1, page, """")
            If pos(0) > 0 And pos(1) > 0 Then
                Return Mid(page, pos(0), pos(1) - pos(0))
            Else
                Return ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Cycles the server index through 0, 1, 2, 3, 0. Hyouji2's download error path calls it to
    ''' move to the next server.
    ''' </summary>
    Public Sub MapSvNoP1()
        MapSvNo = CShort((MapSvNo + 1) Mod 4)
    End Sub

    ''' <summary>
    ''' Sets the background of Form2.Panel1 for size siz. Server 3 below Sizu 9 is handed to
    ''' HyoujiW2 and GR3D 2 clears the image. GR3D 3, and GR3D 0 under PROMode 2, go through P_GIS;
    ''' GR3D 4 and above go through B_GIS. The rest download a GIF built from MapSvURL.
    ''' </summary>
    Public Sub Hyouji2(ByRef siz As Short)
        Dim kn As Short
        If MapSvNo = 3 And Sizu < 9 Then
            HyoujiW2(siz)
        Else
            Dim n As Integer
            Dim url As String
            Dim fileSize As Integer
            Dim result As Integer
            ' D_Gps keeps the difference between the converted coordinates and MxE,MyN; MesLien's
            ' tile grid adds it back.
            Dim gx As Double = 平面直角座標変換.世界座標変換X(MyN, MxE)
            Dim gy As Double = 平面直角座標変換.世界座標変換Y(MyN, MxE)
            D_Gps(0) = gx - MxE
            D_Gps(1) = gy - MyN
            For n = 0 To 9
                My.Forms.Form2.Line3(n).Visible = False
            Next
            My.Forms.Form2.Label5(199).Visible = False
            My.Forms.Form2.ContextMenuStrip2.Visible = False
' This is the retry point. A P_GIS result of -1 falls back to GR3D 0, and a download error moves
' to the next server; both re-enter here.
L0:
            Google.Panl_ST = True
            If GR3D = 2 Then
                My.Forms.Form2.Panel1.BackgroundImage = Nothing
                Google.Panl_ST = False
            ElseIf GR3D = 3 And Sizu < MapMaxSiz Then
                If My.Forms.Form2.MapBic(0).Checked Then
                    result = P_GIS(MxE, MyN, Sizu, "Z")
                Else
                    result = P_GIS(MxE, MyN, Sizu, "B")
                End If
                ' Scales by 2^(MapSiz - siz), where MapSiz still holds the size from the previous
                ' call. Example: 5 followed by 3 gives 4.
                My.Forms.Form2.縮小(CShort(2 ^ (MapSiz - siz)))
                If result = -1 Then
                    GR3D = 0
                    GoTo L0
                End If
            ElseIf GR3D = 0 And Sizu < MapMaxSiz And PROMode = 2 Then
                If My.Forms.Form2.MapBic(0).Checked Then
                    result = P_GIS(MxE, MyN, Sizu, "V")
                Else
                    result = P_GIS(MxE, MyN, Sizu, "L")
                End If
                My.Forms.Form2.縮小(CShort(2 ^ (MapSiz - siz)))
                If result = -1 Then
                    GR3D = 0
                    GoTo L0
                End If
            ElseIf GR3D = 4 Then
                B_GIS(MxE, MyN, CShort(Sizu + 7))
                My.Forms.Form2.縮小(CShort(2 ^ (MapSiz - siz)))
            ElseIf GR3D > 4 And GR3D < 8 Then
                B_GIS(MxE, MyN, CShort(Sizu + 7))
                My.Forms.Form2.縮小(CShort(2 ^ (MapSiz - siz)))
            ElseIf GR3D >= 8 Then
                B_GIS(MxE, MyN, CShort(Sizu + 7))
                My.Forms.Form2.縮小(CShort(2 ^ (MapSiz - siz)))
            Else
                ' KN is 0 above Sizu 4; otherwise it is GR3D Mod 3.
                If Sizu > 4 Then
                    kn = 0
                Else
                    kn = CShort(GR3D Mod 3)
                End If
                url = MapSvURL(MapSvNo Mod 3) & "?MAP=" & OldMapfan & "&ZM=" & CStr(siz + 2) & "&SZ=" & CStr(MapSizX) & "," & CStr(MapSizY) & "&OPT=e0000011&KN=" & CStr(kn) & "&COL=" & CStr(MapColor)
                My.Forms.Form2.Inet_BFil(url, MyDir & "\GhDt.gif")
                ' The handler is armed after the download, so from here any error, such as FileLen
                ' on a missing file, goes to L3.
                On Error GoTo L3
                fileSize = CInt(FileLen(MyDir & "\GhDt.gif"))
                ' At Sizu 9 and above, a file size within 2000 bytes above MapSizX/110·MapSizY
                ' triggers a second request. Example: 640×480 gives a window of about 2,793 to
                ' 4,793 bytes.
                If Sizu > 8 And (fileSize < MapSizX / 110 * MapSizY + 2000 And fileSize > MapSizX / 110 * MapSizY) Then
                    ' Sizu 10 asks for a quarter-size image at ZM 10, and other sizes ask for a
                    ' half-size image at ZM Sizu+1. Both add 160 to the height before dividing,
                    ' and the result is drawn 80 px up on a panel-sized bitmap.
                    If Sizu = 10 Then
                        url = MapSvURL(MapSvNo Mod 3) & "?MAP=" & OldMapfan & "&ZM=" & CStr(Sizu + 0) & "&SZ=" & CStr(MapSizX / 4) & "," & CStr((MapSizY + 160) / 4) & "&OPT=e0000000&KN=" & CStr(kn) & "&COL=" & CStr(MapColor)
                        My.Forms.Form2.Inet_BFil(url, MyDir & "\GhDt.gif")
                    Else
                        url = MapSvURL(MapSvNo Mod 3) & "?MAP=" & OldMapfan & "&ZM=" & CStr(Sizu + 1) & "&SZ=" & CStr(MapSizX / 2) & "," & CStr((MapSizY + 160) / 2) & "&OPT=e0000000&KN=" & CStr(kn) & "&COL=" & CStr(MapColor)
                        My.Forms.Form2.Inet_BFil(url, MyDir & "\GhDt.gif")
                    End If
                    My.Forms.Form2.Panel1.BackgroundImageLayout = ImageLayout.None
                    My.Forms.Form2.Panel1.BackgroundImage = Nothing
                    Dim bmp As New Bitmap(My.Forms.Form2.Panel1.Width, My.Forms.Form2.Panel1.Height)
                    Dim gr As Graphics = Graphics.FromImage(bmp)
                    Dim img As Image = Image.FromFile(SysPas(MyDir & "\GhDt.gif"))
                    gr.DrawImage(img, 0, -80, img.Width, img.Height)
                    img.Dispose()
                    gr.Dispose()
                    My.Forms.Form2.Panel1.BackgroundImage = bmp
                    My.Forms.Form2.Panel1.BackgroundImageLayout = ImageLayout.None
                Else
                    My.Forms.Form2.Panel1.BackgroundImageLayout = ImageLayout.None
                    My.Forms.Form2.Panel1.BackgroundImage = Image.FromFile(SysPas(MyDir & "\GhDt.gif"))
                End If
                Kill(MyDir & "\GhDt.gif")
            End If
            ' MapHttp keeps the URL with a fixed 640×930 size, whichever branch ran.
            MapHttp = MapSvURL(MapSvNo Mod 3) & "?MAP=" & OldMapfan & "&ZM=" & CStr(siz + 2) & "&SZ=640,930&OPT=e0000011&KN=" & CStr(kn) & "&COL=" & CStr(MapColor)
            ' Recording siz here makes the next call's scale factor relative to this one.
            MapSiz = siz
            Exit Sub
L3:
            ' Moves to the next server and restarts from L0, clearing the error.
            MapSvNoP1()
            Resume L0
        End If
    End Sub
End Module
