' Draws map overlays on Form2.Picture1 (load markers, SVR symbols and photo icons) and supports
' the map view with a map image download, feeder-centred zooming, a timestamp parser and loading
' of HiTeiden.dat. The drawing routines share one scheme: a window around the centre XE, YN
' widened by 200 pixels, stored points shifted by 142 and 42 before testing, and pixel positions
' measured from the top-left corner Xmin, YMax with the scales Xpc and Ypc. Each drawing routine
' resets and refills its own list of drawn items (FukaHN, SVRHyNo, PotoURLPI), so later code can
' map what is on screen back to data indexes. Drawing goes to a Graphics from Form2.AutoGraphics,
' which each routine disposes once it has created it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

Partial Module Module1

    '地理院地図から
    Function PNG_GIS2(ByRef FName As String) As String

        PNG_GIS2 = ""
    End Function
    ''' <summary>
    ''' Builds the map request from X (east) and Y (north) in decimal degrees, zoom Sz+2 and the map
    ''' pixel size, asks Form2.Inet_BFil to save the result as GhDt.gif in MyDir, and returns that
    ''' path, which is the same on every call.
    ''' </summary>
    Function MapFan_GIS(ByRef X As Single, ByRef Y As Single, ByRef Sz As Short) As String
        Form2.Cursor = Cursors.WaitCursor

        Dim Url, tmpt As String
        ' Writes each coordinate as degrees.minutes.seconds with seconds to three decimals; for
        ' example X = 139.7525 gives 139, then 0.7525*60 = 45.15 so 45 minutes, then 0.15*60 = 9,
        ' giving E139.45.09.000.
        tmpt = "E" & Int(X) & "." & Int((X - Int(X)) * 60) _
         & "." & Format(((X - Int(X)) * 60 - Int((X - Int(X)) * 60)) * 60, "00.000")
        tmpt = tmpt & "N" & Int(Y) & "." & Int((Y - Int(Y)) * 60) _
             & "." & Format(((Y - Int(Y)) * 60 - Int((Y - Int(Y)) * 60)) * 60, "00.000")

        '自己のフォルダにGhDt.gif作成
        Dim GR_dR As Short '通常処理
        ' Above Sizu 4 the KN parameter is forced to 0; otherwise GR3D Mod 3 cycles it through 0
        ' to 2.
        If Sizu > 4 Then
            GR_dR = 0
        Else
            GR_dR = GR3D Mod 3
        End If
        ' MapSvNo Mod 3 picks one of the first three MapSvURL entries.
        Url = MapSvURL(MapSvNo Mod 3) & "?MAP=" & tmpt & "&ZM=" & (Sz + 2) _
            & "&SZ=" & MapSizX & "," & MapSizY & "&OPT=e0000000&KN=" & GR_dR _
            & "&COL=" & MapColor

        Form2.Inet_BFil(Url, (MyDir & "\GhDt.gif"))
        MapFan_GIS = (MyDir & "\GhDt.gif")

    End Function
    ''' <summary>
    ''' Draws a ▲ for each load point that lands on the picture and records the drawn ones in
    ''' FukaHN, then draws smaller red ▲ marks for the search hits listed in FakDTNo.
    ''' </summary>
    Sub FukaPR()
        Dim i As Integer, j As Integer, k As Integer, m As Single, mm As Single

        Dim f1 As Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6!, FontStyle.Regular, GraphicsUnit.Point, (128))
        Dim Moji_dR As Integer

        Dim Fu_Height As Short
        ' FukaHyN holds the index of the last recorded marker, so -1 marks an empty list.
        If MapSiz < 3 Or FkDtcn <= 0 Then
            FukaHyN = -1
            Exit Sub
        End If
        If Not Form2.Fuka.Checked Then
            Form2.Cursor = Cursors.Default
            FukaHyN = -1
            Exit Sub
        End If
        Dim str0A As Short = Len(Form2.Text2.Text)
        Form2.Cursor = Cursors.WaitCursor
        Dim x1 As Single, y1 As Single, x2 As Single, y2 As Single
        Dim pC As Color
        ' Window edges in stored coordinates: the map size plus 200 pixels on each axis, halved
        ' and scaled, plus a further 0.005 so points just outside the view still pass.
        x1 = XE + (MapSizX + 200) / 2 * Xpc + 0.005 '右
        x2 = XE - (MapSizX + 200) / 2 * Xpc - 0.005 '左

        y1 = YN + (MapSizY + 200) / 2 * Ypc + 0.005 '上
        y2 = YN - (MapSizY + 200) / 2 * Ypc - 0.005 '下

        'feeder.datの右上座標
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc

        FukaHyN = -1

        Dim grp As Graphics = Form2.AutoGraphics(Form2.Picture1)

        ' Loads are stored as pairs in FkDnxy (x at 2*j, y at 2*j+1), and the loop includes index
        ' FkDtcn itself.
        For j = 0 To FkDtcn
            '負荷情報
            If FkLYou(j) = -1 Then
                'ワースト負荷
                Continue For
            End If
            If FkDnxy(2 * j) + 142 < x1 And FkDnxy(1 + 2 * j) + 42 < y1 Then
                If FkDnxy(2 * j) + 142 > x2 And FkDnxy(1 + 2 * j) + 42 > y2 Then
                    ' Only the low six digits of the feeder number are used for filtering and
                    ' colour. With the hide-other-feeders item checked, the typed text must be a
                    ' prefix of the zero-padded number: typing 12 hides feeder 1234, since 001234
                    ' starts with 00.
                    i = FkFedNo(j) Mod 1000000
                    If Form2.選択フィーダ以外非表示ToolStripMenuItem.Checked Then
                        If Form2.Text2.Text <> Left(Format(i, "000000"), str0A) Then Continue For
                    End If
                    ' A Dim without an initializer inside a loop body keeps its value from the
                    ' previous pass in VB, so when correction is off or MapSiz is below 6, the
                    ' shifts from the last corrected load stay in effect; they are zero before the
                    ' first.
                    Dim q_I As Single
                    Dim q_Ix As Single, q_Iy As Integer
                    If Form2.座標位置補正データToolStripMenuItem.Checked Then
                        If MapSiz >= 6 Then
                            ' ZuXYZn returns the x shift and passes back a y shift in q_Ix and a
                            ' further value in q_Iy, whose absolute value is stored with the
                            ' marker.
                            q_I = 座標補正.ZuXYZn(FkDnxy(2 * j), FkDnxy(2 * j + 1), q_Ix, q_Iy)
                        End If
                    End If
                    'フィーダマーク表示
                    m = ((FkDnxy(2 * j) + 142 + q_I) - Xmin) / Xpc
                    mm = (YMax - FkDnxy(1 + 2 * j) - q_Ix - 42) / Ypc

                    ' Markers are drawn only when the pixel position lies on the picture, which is
                    ' stricter than the widened window test above.
                    If (m >= 0 And mm >= 0 And m <= MapSizX And mm <= MapSizY) Then


                        ' Colour rules apply in order: mismatch mode, then YouQ, then HihCol 7, 8
                        ' or 0. For any other HihCol, Moji_dR keeps the colour of the previously
                        ' drawn load, or black for the first.
                        If Form2.アンマッチ負荷.Checked And HiWN > 0 Then
                            '系統色アンマッチ負荷
                            Moji_dR = QBColor(12)
                            ' A load starts red and is compared with both endpoints of each
                            ' mismatched line, within 0.00002 in both coordinates. Touching a line
                            ' of its own feeder makes it white and ends the search; touching
                            ' another feeder's line gives it i Mod 15 while the search goes on.
                            For jj As Integer = 0 To HiWN
                                If (Math.Abs(Dnxy(4 * HiWnP(2, jj)) - FkDnxy(2 * j)) < 0.00002 _
                                    And Math.Abs(Dnxy(1 + 4 * HiWnP(2, jj)) - FkDnxy(1 + 2 * j)) < 0.00002) _
                                    Or (Math.Abs(Dnxy(2 + 4 * HiWnP(2, jj)) - FkDnxy(2 * j)) < 0.00002 _
                                    And Math.Abs(Dnxy(3 + 4 * HiWnP(2, jj)) - FkDnxy(1 + 2 * j)) < 0.00002) Then

                                    If FedNo(HiWnP(2, jj)) = i Then
                                        '系統同じ 全色
                                        Moji_dR = QBColor(15)
                                        Exit For
                                    Else
                                        Moji_dR = QBColor(i Mod 15)
                                    End If
                                End If
                            Next
                        ElseIf Form2.YouQ.Checked Then
                            ' Red when the second FkKosuu value for the load is zero, black
                            ' otherwise.
                            If FkKosuu(1 + 2 * j) = 0 Then
                                '0 からは赤
                                Moji_dR = QBColor(12)
                            Else
                                Moji_dR = QBColor(0)
                            End If
                        ElseIf HihCol = 7 Then
                            ' Loads of the selected feeder take their colour from FukaTeiden (2
                            ' pink, 1 red, any other value green); all other loads are grey.
                            If Form2.Text2.Text = Left(Format(i, "000000"), str0A) Then
                                If FukaTeiden(j) = 2 Then
                                    Moji_dR = QBColor(13) 'PINK
                                ElseIf FukaTeiden(j) = 1 Then
                                    Moji_dR = QBColor(12)
                                Else
                                    Moji_dR = QBColor(10)
                                End If
                                ' Fu_Height becomes 3 when HiWid(1) is checked and 2 otherwise,
                                ' since a checked True converts to -1.
                                Fu_Height = 2 + Form2.HiWid(1).Checked * (-1)
                            Else
                                Moji_dR = QBColor(7)
                            End If
                        ElseIf HihCol = 8 Then
                            '停電エリア表示
                            If FukaTeiden(j) = 2 Then
                                Moji_dR = QBColor(13) 'PINK
                            ElseIf FukaTeiden(j) = 1 Then
                                Moji_dR = QBColor(12)
                            Else
                                Moji_dR = QBColor(10)
                            End If
                        ElseIf HihCol = 0 Then
                            ' With HihCol 0 the colour follows the feeder number; for example
                            ' feeder 31 gives QBColor(1).
                            Moji_dR = QBColor(i Mod 15)
                        End If
                        ' At MapSiz 3 and 4 only red markers are drawn and recorded.
                        If MapSiz < 5 Then
                            If Moji_dR <> QBColor(12) Then Continue For
                        End If
                        ' ReDim Preserve can only grow the last dimension, so markers are indexed
                        ' by the second subscript: row 1 holds the load index and row 0 the
                        ' absolute q_Iy.
                        FukaHyN = FukaHyN + 1
                        ReDim Preserve FukaHN(1, FukaHyN)
                        '(0 To 1, 0 To FukaHyN)
                        FukaHN(1, FukaHyN) = j
                        FukaHN(0, FukaHyN) = Math.Abs(q_Iy)
                        pC = System.Drawing.ColorTranslator.FromOle(Moji_dR)
                        ' Despite the names, ym1 is the x argument and xm1 the y argument; the
                        ' 4-pixel shift moves the glyph up and left of the point, and assigning to
                        ' Short rounds it.
                        Dim ym1 As Short = m - 4
                        Dim xm1 As Short = mm - 4
                        Dim myBrush As SolidBrush
                        myBrush = New SolidBrush(pC)

                        grp.DrawString("▲", f1, myBrush, ym1, xm1)
                        myBrush.Dispose()

                    End If
                End If
            End If

        Next
        '負荷検索マーク
        If FukaKenN >= 0 Then
            ' Search marks use a size-4 font and are drawn in red, without position correction and
            ' without being added to FukaHN.
            f1 = VB6.Support.FontChangeSize(f1, 4)
            For k = 0 To FukaKenN

                ' FakDTNo holds the load indexes of the search hits.
                j = FakDTNo(k)
                If FkDnxy(2 * j) + 142 < x1 And FkDnxy(1 + 2 * j) + 42 < y1 Then
                    If FkDnxy(2 * j) + 142 > x2 And FkDnxy(1 + 2 * j) + 42 > y2 Then
                        '負荷検索
                        m = ((FkDnxy(2 * j) + 142) - Xmin) / Xpc
                        mm = (YMax - FkDnxy(1 + 2 * j) - 42) / Ypc
                        pC = System.Drawing.ColorTranslator.FromOle(QBColor(12))
                        Dim myBrshK As SolidBrush
                        myBrshK = New SolidBrush(pC)

                        Dim y_Km As Single = m - 2
                        Dim x_Km As Single = mm - 1
                        grp.DrawString("▲", f1, myBrshK, y_Km, x_Km)
                        myBrshK.Dispose()

                    Else
                        ' Stops at the first hit right of the window, so hits after it are not
                        ' drawn; this expects FakDTNo to be in increasing x order.
                        If FkDnxy(2 * j) + 142 > x1 Then Exit For
                    End If
                Else
                    If FkDnxy(2 * j) + 142 > x1 Then Exit For
                End If
            Next
        End If
        ' Releases the drawing surface, then repaints Picture1 so the markers appear.
        grp.Dispose()

        Form2.Picture1.Refresh()
        Form2.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Finds the bounding box of every line of the feeder typed in Text2, centres the map on it,
    ''' picks the closest zoom level at which the box still fits, and redraws.
    ''' </summary>
    Sub FedSenta()
        ' HiDtn 0 is taken to mean no line data yet, so the line display handler runs first.
        If HiDtn = 0 Then Call Form2.Hih_Click(Nothing, New System.EventArgs())
        Dim x3 As Single, y3 As Single, x4 As Single, y4 As Single
        Dim xx1 As Single, yy1 As Single, xx2 As Single, yy2 As Single
        '配電線枠切
        xx1 = 0 : yy2 = 0 : xx2 = 0 : yy1 = 0
        Dim str0A As Integer = Len(Form2.Text2.Text)
        For i As Integer = 0 To HiDtn
            If siz(i) = -1 Then
                '検索エラー
                Continue For
            End If
            ' Uses the same prefix rule on the zero-padded feeder number as the load filter; each
            ' matching line contributes both endpoints from Dnxy, which holds four values per
            ' line.
            If Form2.Text2.Text = Left(Format(FedNo(i), "000000"), str0A) Then
                x3 = Dnxy(4 * i) + 142
                y3 = Dnxy(1 + 4 * i) + 42
                x4 = Dnxy(2 + 4 * i) + 142
                y4 = Dnxy(3 + 4 * i) + 42
                If xx2 < x3 Then xx2 = x3
                If xx2 < x4 Then xx2 = x4
                If yy2 < y3 Then yy2 = y3
                If yy2 < y4 Then yy2 = y4
                If xx1 > x3 Or xx1 = 0 Then xx1 = x3
                If xx1 > x4 Then xx1 = x4
                If yy1 > y3 Or yy1 = 0 Then yy1 = y3
                If yy1 > y4 Then yy1 = y4
            End If
        Next
        ' If both edges are still zero, no line matched and the view is left unchanged.
        If xx1 > 0 And xx2 > 0 Then
            ' DNoJp is 3 only while Hyouji redraws for this jump, and is reset to 0 afterwards.
            DNoJp = 3
            MxE = (xx1 + xx2) / 2
            MyN = (yy1 + yy2) / 2
            Form2.Line2.Visible = False
            Dim ssiz As Short
            ' The extent that fits halves with each level. The loop stops at the first level where
            ' the box width or height reaches the limit, and Sizu becomes the level before it. For
            ' a box 0.6 times the level-8 limit, levels 4 to 8 pass and 9 fails, so Sizu is 8. If
            ' every level fits, the loop ends with ssiz 12 and Sizu 11.
            For ssiz = 4 To 11
                If xx2 - xx1 >= X_Bay_Kjun / 60 / 560 * MapSizX * 2 ^ (8 - ssiz) _
                    Or yy2 - yy1 >= Y_Bay_Kjun / 60 / 560 * MapSizY * 2 ^ (8 - ssiz) Then
                    Exit For
                End If
            Next
            Sizu = ssiz - 1
            Hyouji()
            Form2.Option1(Sizu).Checked = True
            ' Offsets Panel1 by about half the difference between picture and client sizes, so the
            ' larger picture sits centred in the window.
            Form2.Panel1.Left = 7 - ((Form2.Picture1.Width - Form2.ClientRectangle.Width) - 7) / 2
            Form2.Panel1.Top = 50 - ((Form2.Picture1.Height - Form2.ClientRectangle.Height) + 50) / 2
            DNoJp = 0
        End If
    End Sub
    ''' <summary>
    ''' Draws a symbol for each SVR record in the window, optionally with a year legend, and lists
    ''' the drawn records in SVRHyNo.
    ''' </summary>
    Sub HiSVRPr()
        Dim m As Short, mm As Short
        Dim f1 As Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9!, FontStyle.Regular, GraphicsUnit.Point, (128))

        Dim Xpc8 As Single, YN8 As Single

        ' The Graphics is created before the early exits, so each exit disposes it.
        Dim grp As Graphics = Form2.AutoGraphics(Form2.Picture1)
        ' SVRHyN counts drawn symbols, so 0 means none; FukaHyN, by contrast, holds the last
        ' index.
        SVRHyN = 0
        If MapSiz < 4 Then grp.Dispose() : Exit Sub
        If Not Form2.SVR.Checked Then
            Form2.Cursor = Cursors.Default
            grp.Dispose()
            Exit Sub
        End If
        Form2.Cursor = Cursors.WaitCursor
        Dim x1 As Single, y1 As Single, x2 As Single, y2 As Single

        x1 = XE + (MapSizX + 200) / 2 * Xpc
        x2 = XE - (MapSizX + 200) / 2 * Xpc
        y1 = YN + (MapSizY + 200) / 2 * Ypc
        y2 = YN - (MapSizY + 200) / 2 * Ypc

        'feeder.datの右上座標
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc
        Dim j As Integer, k As Short, str0A As Short
        '線幅
        Dim LineWid As Short = 1
        '色名
        Dim NenSaiKi As Color
        ' TrColor 2 draws a legend of 5-year bands, 12 pixels apart from y = 10. Row k covers
        ' Year(Now)-5k-4 to Year(Now)-5k in QBColor(k+7), so row 0 spans the last five years. Row
        ' 6, after the loop, covers everything older than 30 years, and row 7 covers an unknown
        ' manufacturing year.
        If TrColor = 2 Then
            '色名
            For k = 0 To 5
                m = 10 : mm = k * 12 + 10
                NenSaiKi = System.Drawing.ColorTranslator.FromOle(QBColor(k + 7))
                Form2.TextOut(grp, m, mm, Year(Now) - k * 5 - 4 & "-" & Year(Now) - k * 5 & " (" & (k + 1) * 5 & "年)", f1, NenSaiKi)
            Next
            m = 10 : mm = k * 12 + 10
            NenSaiKi = System.Drawing.ColorTranslator.FromOle(QBColor(k + 7))
            Form2.TextOut(grp, m, mm, "-" & Year(Now) - k * 5 & " (" & k * 5 & "年超過)", f1, NenSaiKi)

            k = 7
            m = 10 : mm = k * 12 + 10
            NenSaiKi = System.Drawing.ColorTranslator.FromOle(&H80FF)
            Form2.TextOut(grp, m, mm, "製造年不明", f1, NenSaiKi)
        End If
        str0A = Len(Form2.Text2.Text)
        ' Any runtime error in the loop skips only the failing statement, and drawing continues.
        On Error Resume Next
        ' These are declared outside the loop, so ColorDir and the correction values LL, mm_3 and
        ' mmS carry over between records. With TrColor 2, ColorDir is never set here and stays 0,
        ' which is black.
        Dim ColorDir As Integer, LL As Single, mm_3 As Single
        Dim mmS As Integer
        For j = 0 To SVRDtN
            If Form2.選択フィーダ以外非表示ToolStripMenuItem.Checked Then
                '表示中フィーダ以外非表示
                If Form2.Text2.Text <> Left(Format(SVRFedNo(j), "000000"), str0A) Then Continue For
            End If

            If SVRxy(2 * j) + 142 < x1 And SVRxy(1 + 2 * j) + 42 < y1 Then
                If SVRxy(2 * j) + 142 > x2 And SVRxy(1 + 2 * j) + 42 > y2 Then
                    If Form2.座標位置補正データToolStripMenuItem.Checked Then
                        If MapSiz >= 6 Then
                            LL = 座標補正.ZuXYZn(SVRxy(2 * j), SVRxy(2 * j + 1), mm_3, mmS)
                        End If
                    End If
                    ' The symbol centre is placed 10 pixels right of and 6 pixels above the point.
                    Xpc8 = ((SVRxy(2 * j) + LL + 142) - Xmin) / Xpc + 10
                    YN8 = (YMax - SVRxy(1 + 2 * j) - mm_3 - 42) / Ypc - 6
                    If TrColor = 0 Or TrColor = 1 Then
                        ' The feeder number spreads over red 0/126/252, green 0/150 and blue
                        ' 0/127/254; for example 25 gives RGB(252, 0, 127).
                        ColorDir = RGB((SVRFedNo(j) \ 10) Mod 3 * 126, (SVRFedNo(j) \ 3) Mod 2 * 150, (SVRFedNo(j) Mod 3) * 127)
                    ElseIf TrColor = 3 Or TrColor = 4 Then
                        ' Matches the unpadded number and, like the filter above, the zero-padded one.
                        If Form2.Text2.Text = Left(SVRFedNo(j) & "", str0A) Or Form2.Text2.Text = Left(Format(SVRFedNo(j), "000000"), str0A) Then
                            ColorDir = QBColor(12)
                        Else
                            ColorDir = QBColor(7)
                        End If
                    End If
                    Dim Pen4 As Pen

                    Pen4 = New Pen(System.Drawing.ColorTranslator.FromOle(ColorDir), LineWid)
                    ' S_Kbn 1 draws an upward triangle with yy = 4 and a larger crossed figure
                    ' with yy = 7 whose upper ends sit 14 pixels above the centre; 1.73
                    ' approximates the square root of 3 for equilateral sides.
                    If S_Kbn(j) = 1 Then
                        Dim qq As Integer
                        Dim oS As Short
                        qq = 0
                        oS = 1
                        Dim yy As Short
                        yy = qq * 3 + 5 - oS
                        grp.DrawLine(Pen4, Xpc8, YN8 - yy, CSng(Xpc8 + yy * 1.73 / 2), CSng(YN8 + yy / 2))
                        grp.DrawLine(Pen4, CSng(Xpc8 + yy * 1.73 / 2), CSng(YN8 + yy / 2), CSng(Xpc8 - yy * 1.73 / 2), CSng(YN8 + yy / 2))
                        grp.DrawLine(Pen4, CSng(Xpc8 - yy * 1.73 / 2), CSng(YN8 + yy / 2), Xpc8, YN8 - yy)
                        qq = 1
                        yy = qq * 3 + 5 - oS
                        grp.DrawLine(Pen4, CSng(Xpc8 - yy / 1.73), YN8 - yy * 2, CSng(Xpc8 + yy * 1.73 / 2), CSng(YN8 + yy / 2))
                        grp.DrawLine(Pen4, CSng(Xpc8 + yy * 1.73 / 2), CSng(YN8 + yy / 2), CSng(Xpc8 - yy * 1.73 / 2), CSng(YN8 + yy / 2))
                        grp.DrawLine(Pen4, CSng(Xpc8 - yy * 1.73 / 2), CSng(YN8 + yy / 2), CSng(Xpc8 + yy / 1.73), YN8 - yy * 2)
                    ElseIf S_Kbn(j) = 4 Then
                        Dim qq As Integer, oS As Short, yy As Short
                        qq = 0
                        oS = -1
                        yy = qq * 3 + 5 - oS
                        grp.DrawLine(Pen4, CSng(Xpc8 - yy * 1.73 - 2), YN8, Xpc8 - 2, YN8 - yy)
                        grp.DrawLine(Pen4, CSng(Xpc8 - yy * 1.73 - 2), YN8, Xpc8 - 2, YN8 + yy)
                        grp.DrawLine(Pen4, Xpc8 - 2, YN8 - yy, Xpc8 - 2, YN8 + yy)

                        grp.DrawLine(Pen4, CSng(Xpc8 + yy * 1.73 + 2), YN8, Xpc8 + 2, YN8 - yy)
                        grp.DrawLine(Pen4, CSng(Xpc8 + yy * 1.73 + 2), YN8, Xpc8 + 2, YN8 + yy)
                        grp.DrawLine(Pen4, Xpc8 + 2, YN8 - yy, Xpc8 + 2, YN8 + yy)
                    Else
                        ' Other S_Kbn values draw nothing and are not recorded.
                        Pen4.Dispose()
                        Continue For
                    End If
                    Pen4.Dispose()
                    SVRHyN = SVRHyN + 1
                    ' Row 1 holds the record index j and row 0 the absolute correction value mmS.
                    ReDim Preserve SVRHyNo(0 To 1, 0 To SVRHyN - 1)
                    SVRHyNo(1, SVRHyN - 1) = j
                    SVRHyNo(0, SVRHyN - 1) = Math.Abs(mmS)
                End If
            End If
        Next
        On Error GoTo 0
        Form2.Cursor = Cursors.Default
        grp.Dispose()
    End Sub
    ''' <summary>
    ''' Parses a 14-character yyyyMMddHHmmss string: characters 1-4 give the year, 5-6 the month,
    ''' 7-8 the day, and 9-14 the hour, minute and second. The time part becomes a fraction of a
    ''' day, added to the date's OLE serial. Missing time digits give Val 0, so an 8-character
    ''' string yields midnight.
    ''' </summary>
    Function DHConv(ByRef DH As String) As Date
        DHConv = Date.FromOADate(DateSerial(Val(Mid(DH, 1, 4)), Val(Mid(DH, 5, 2)), Val(Mid(DH, 7, 2))).ToOADate + TimeSerial(Val(Mid(DH, 9, 2)), Val(Mid(DH, 11, 2)), Val(Mid(DH, 13, 2))).ToOADate)
    End Function
    ''' <summary>
    ''' Draws a photo icon for each PhotoURL.dat entry in the window and records the drawn entry
    ''' indexes in PotoURLPI, loading the file on first use.
    ''' </summary>
    Sub PotoURLPR()
        Dim j As Integer

        Dim x_syasin_min As Single, y_syasin_min As Single
        Dim x_syasin_max As Single, y_syasin_max As Single
        PotoURLPN = 0
        If Form2.Poto.Checked And MapSiz < 4 Then Exit Sub
        ' The file is read only while PotoURLN is 0, so after a successful load, later calls reuse
        ' PotoURLDT.
        If PotoURLN = 0 And Form2.Poto.Checked Then
            If Not Form2.Poto.Checked Or MapSiz < 4 Then Exit Sub
            If PotoURLN = 0 Then
                Dim AgHiCh As String
                If HiChk = 1 Then
                    AgHiCh = HiPas & "\"
                Else
                    AgHiCh = DefltPas & "\"
                End If
                If Dir(AgHiCh & "PhotoURL.dat") <> "" Then
                    ' An empty file is deleted and the photo menu unchecked; a missing file also
                    ' unchecks the menu below.
                    If FileLen(AgHiCh & "PhotoURL.dat") = 0 Then
                        Kill(AgHiCh & "PhotoURL.dat")
                        Form2.Poto.Checked = False
                        Exit Sub
                    End If
                    FileOpen(56, AgHiCh & "PhotoURL.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                    ' The entry count is read from byte 1 and the records follow it; a count of 0
                    ' leaves PotoURLDT unread.
                    FileGet(56, PotoURLN, 1)
                    If PotoURLN > 0 Then
                        ReDim PotoURLDT(0 To PotoURLN - 1)
                        FileGet(56, PotoURLDT)
                    End If
                    FileClose(56)
                Else
                    Form2.Poto.Checked = False
                    Exit Sub
                End If
            End If
        End If

        If PotoURLN > 0 Then
            x_syasin_max = XE + (MapSizX + 200) / 2 * Xpc
            x_syasin_min = XE - (MapSizX + 200) / 2 * Xpc
            y_syasin_max = YN + (MapSizY + 200) / 2 * Ypc
            y_syasin_min = YN - (MapSizY + 200) / 2 * Ypc

            'feeder.datの右上座標
            YMax = YN + MapSizY / 2 * Ypc
            Xmin = XE - MapSizX / 2 * Xpc
            Dim grp As Graphics = Form2.AutoGraphics(Form2.Picture1)
            Dim photo As Image = Form2.PictureBox4.Image
            Dim photo360 As Image = Form2.PictureBox9.Image '360度画像専用
            Dim photoS As Image = Form2.PictureBox10.Image '開局
            For j = 0 To PotoURLN - 1
                If PotoURLDT(j).x + 142 < x_syasin_max And PotoURLDT(j).y + 42 < y_syasin_max Then
                    If PotoURLDT(j).x + 142 > x_syasin_min And PotoURLDT(j).y + 42 > y_syasin_min Then
                        If Form2.設備画像.Checked Then
                            ' With equipment images on and a category chosen, characters 4 to 7 of
                            ' the URL must equal that category's button text.
                            If All_E > 0 Then
                                '数1.jpg
                                If Mid(PotoURLDT(j).URL, 4, 4) <> Form2.All(All_E).Text Then Continue For
                            End If
                        End If
                        Dim Xpc8P As Short, YN8P As Short

                        Xpc8P = (PotoURLDT(j).x + 142 - Xmin) / Xpc
                        YN8P = (YMax - PotoURLDT(j).y - 42) / Ypc
                        ' Any URL containing 360 gets the 360-degree icon. Others get the
                        ' equipment icon when that menu is checked, or else the normal photo icon.
                        ' Each is drawn 16 pixels up and left of the point.
                        If (InStrRev(PotoURLDT(j).URL, "360") > 0) Then grp.DrawImage(photo360, Xpc8P - 16, YN8P - 16) Else If Form2.設備画像.Checked Then grp.DrawImage(photoS, Xpc8P - 16, YN8P - 16) Else grp.DrawImage(photo, Xpc8P - 16, YN8P - 16)
                        PotoURLPN = PotoURLPN + 1
                        ReDim Preserve PotoURLPI(0 To PotoURLPN - 1)
                        PotoURLPI(PotoURLPN - 1) = j
                    End If
                End If
            Next
            grp.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Reads HiTeiden.dat from HiPas when HiChk is 1, otherwise from DefltPas, into HiTeiden, and
    ''' records its file time in TeidenTime(4).
    ''' </summary>
    Sub HiTeidenLood()
        ' Errors are resumed for the whole routine, so a missing file leaves HiTeiden and
        ' TeidenTime(4) as they were.
        On Error Resume Next
        Dim AgHiCh As String
        If HiChk = 1 Then
            AgHiCh = HiPas & "\"
        Else
            AgHiCh = DefltPas & "\"
        End If

        ' G_Open or B_Open runs only when the command line is -G or contains F: G_Open when the
        ' file is absent, B_Open when it exists and T3m is 0.
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            If Dir(AgHiCh & "HiTeiden.dat") = "" Then
                G_Open(SitenCx, "HiTeiden.dat")
            Else
                If T3m = 0 Then
                    B_Open(SitenCx, "HiTeiden.dat")
                ElseIf T3m = 2 Then

                End If
            End If
        End If

        FileOpen(56, AgHiCh & "HiTeiden.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        FileGet(56, HiTeiden)
        FileClose(56)
        TeidenTime(4) = FileDateTime(AgHiCh & "HiTeiden.dat")
        On Error GoTo 0
    End Sub

End Module
