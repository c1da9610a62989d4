' Turns a coordinate pair into a digit code and draws four map overlay layers onto Form2.Picture1.
' The two code functions split each coordinate into fields by repeatedly scaling the leftover
' fraction; DentyuNo joins the fields as text, and CDno packs them into two integers. Each drawing
' routine computes a world-space window from XE, YN, Xpc, Ypc and the map size. It also sets the
' shared YMax and Xmin fields, maps each item to pixels with the Y axis flipped, and draws only
' items that land inside the view. The drawn items' indexes are recorded in shared arrays (HiTrHN,
' HiArHN, hiGrN, LoWnP), whose counters are reset to -1 when a layer is skipped or redrawn.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module1

    ''' <summary>
    ''' Builds the code as "J-rest". J is made from the first three fields of each coordinate, and
    ''' the rest from the fourth and fifth fields. Example for X = 5.5: the integer part gives 5,
    ''' then .50000625×8 gives 4, the fractions give 0 and 0, and the last field is Int(.5)=0.
    ''' </summary>
    Public Function DentyuNo(ByRef X As Double, ByRef Y As Double) As String
        Dim Xm, Yc As Double, Yr(4), Xr(4) As Short
        ' The tiny offset lifts a value that should sit exactly on a field boundary over it, so
        ' floating-point error does not truncate it to the digit below.
        Xm = X + 0.00000625
        Yc = Y + 0.00000625


        ' Y's first field is the whole part of (Y−40)×1.5; each later field takes the remaining
        ' fraction times 8, 10, 10.
        Yr(0) = Int((Yc - 40) * 3 / 2)
        Yc = (Yc - 40) * 3 / 2 - Int((Yc - 40) * 3 / 2)
        Yr(1) = Int(Yc * 8)
        Yc = Yc * 8 - Int(Yc * 8)
        Yr(2) = Int(Yc * 10)
        Yc = Yc * 10 - Int(Yc * 10)
        Yr(3) = Int(Yc * 10)
        Yc = Yc * 10 - Int(Yc * 10)
        ' 100×GoMax/100 equals GoMax, so the range of this last Y field depends on GoMax, while
        ' X's last field is a plain ×100 (0–99).
        Yr(4) = Int(Yc * 100 * GoMax / 100)

        ' Only the units digit of X's whole part is kept; for example, 135.2 gives 5.
        Xr(0) = Int(Xm) Mod 10
        Xm = Xm - Int(Xm)
        Xr(1) = Int(Xm * 8)
        Xm = Xm * 8 - Int(Xm * 8)
        Xr(2) = Int(Xm * 10)
        Xm = Xm * 10 - Int(Xm * 10)
        Xr(3) = Int(Xm * 10)
        Xm = Xm * 10 - Int(Xm * 10)
        Xr(4) = Int(Xm * 100)


        Dim J As Integer
        ' Concatenating and then calling Val drops a leading zero, so Yr(0)=0 gives a shorter J; a
        ' two-digit Yr(0) makes J longer.
        J = Val(Yr(0) & Xr(0) & Yr(1) & Xr(1) & Yr(2) & Xr(2))

        ' Example: Yr(3)=1, Xr(3)=0, Yr(4)=5 and Xr(4)=12 give "J-100512"; Format pads the last
        ' two fields to two digits each.
        DentyuNo = J & "-" & Yr(3) & Xr(3) & Format(Yr(4), "00") & Format(Xr(4), "00")

    End Function

    ''' <summary>
    ''' Same field split as DentyuNo but in Single precision, so the finest fields carry less
    ''' precision. Element 0 holds J's fields by place value, and element 1 holds the part after the
    ''' dash.
    ''' </summary>
    Public Function CDno(ByRef X As Single, ByRef Y As Single) As Integer()
        Dim XY(1) As Integer
        Dim Xm, Yc As Single, Yr(4), Xr(4) As Short

        Xm = X + 0.00000625
        Yc = Y + 0.00000625


        Yr(0) = Int((Yc - 40) * 3 / 2)
        Yc = (Yc - 40) * 3 / 2 - Int((Yc - 40) * 3 / 2)
        Yr(1) = Int(Yc * 8)
        Yc = Yc * 8 - Int(Yc * 8)
        Yr(2) = Int(Yc * 10)
        Yc = Yc * 10 - Int(Yc * 10)
        Yr(3) = Int(Yc * 10)
        Yc = Yc * 10 - Int(Yc * 10)
        Yr(4) = Int(Yc * 100 * GoMax / 100)

        Xr(0) = Int(Xm) Mod 10
        Xm = Xm - Int(Xm)
        Xr(1) = Int(Xm * 8)
        Xm = Xm * 8 - Int(Xm * 8)
        Xr(2) = Int(Xm * 10)
        Xm = Xm * 10 - Int(Xm * 10)
        Xr(3) = Int(Xm * 10)
        Xm = Xm * 10 - Int(Xm * 10)
        Xr(4) = Int(Xm * 100)

        ' Equals DentyuNo's J when every field is one digit; a Yr(0) of 10 or more simply adds a
        ' larger multiple of 100000.
        XY(0) = Yr(0) * 100000 + Xr(0) * 10000 + Yr(1) * 1000 + Xr(1) * 100 + Yr(2) * 10 + Xr(2)
        ' Same layout as the text after the dash: 1, 0, 5 and 12 give 100512.
        XY(1) = Yr(3) * 100000 + Xr(3) * 10000 + Yr(4) * 100 + (Xr(4))

        CDno = CType(VB6.CopyArray(XY), Integer())


    End Function

    ''' <summary>
    ''' Draws a triangle outline for each Trxy point in view. The colour depends on the TrColor
    ''' mode, and an optional feeder prefix filter from Text2 applies. Each drawn point appends its
    ''' index and |ZH| to HiTrHN, and TrHyN ends as the last used slot (−1 if none).
    ''' </summary>
    Public Sub HiTrPr()
        Dim traN, tapN, SeizN As Short
        Dim I, J As Integer
        Dim limXMax, limXMin, limYMax, limYMin, 座標高 As Single
        Dim Txr, YochiN, YochiHoN As Short
        Dim Tcol As Integer
        Dim FONT1 As New Font("ＭＳ Ｐゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Dim Gr As Graphics = Form2.AutoGraphics(Form2.Picture1)
        Dim Points(3) As Point
        YochiN = 1
        Dim loS As Single
        Dim Zx, ZyH As Single
        Dim ZH As Integer
        Dim Bunki As Integer
        ' Both early exits dispose the font and Graphics created above, because they are allocated
        ' before the checks.
        If MapSiz < 5 Then
            TrHyN = -1
            FONT1.Dispose()
            Gr.Dispose()
            Exit Sub
        End If
        If Form2.HiTr.Checked = False Then
            Form2.Cursor = System.Windows.Forms.Cursors.Default
            TrHyN = -1
            FONT1.Dispose()
            Gr.Dispose()
            Exit Sub
        End If
        Bunki = -1

        Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor


        ' The acceptance window is the view widened by 100 pixels on each side, plus a small
        ' world-unit margin. Stored coordinates are compared after adding the 142/42 offsets.
        limXMax = XE + (MapSizX + 200) / 2 * Xpc + 0.01
        limXMin = XE - (MapSizX + 200) / 2 * Xpc - 0.01
        limYMax = YN + (MapSizY + 200) / 2 * Ypc + 0.01
        limYMin = YN - (MapSizY + 200) / 2 * Ypc - 0.01
        ' YMax and Xmin are the view's top-left corner in world units; every pixel conversion
        ' below measures from them.
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc


        ' YochiN is the pen width in pixels.
        If Form2.TrWid.Checked = False Then
            YochiN = 1
        Else
            YochiN = 2
        End If

        TrHyN = -1

        ' Mode 2 shows a legend in Picture3. Row n (0–5) covers a five-year band ending (n×5)
        ' years ago and uses QBColor(n+7), the colour chosen later for the same age band.
        If TrColor = 2 Then
            Form2.Picture3.Visible = True
            Form2.Picture3.Width = 110
            Form2.Picture3.Image = Nothing
            Pic3_BW(15)

            Dim Gr3 As Graphics = Form2.AutoGraphics(Form2.Picture3)
            For SeizN = 0 To 5
                Form2.TextOut(Gr3, 10, SeizN * 12 + 10, Year(Now) - SeizN * 5 - 4 & "-" & Year(Now) - SeizN * 5 & " (" & (SeizN + 1) * 5 & "年)", FONT1, ColorTranslator.FromOle(QBColor(SeizN + 7)))
            Next
            ' After the loop SeizN is 6, so this row covers anything older than 30 years in
            ' QBColor(13), matching the clamp at >13 below.
            Form2.TextOut(Gr3, 10, SeizN * 12 + 10, "-" & Year(Now) - SeizN * 5 & " (" & SeizN * 5 & "年超過)", FONT1, ColorTranslator.FromOle(QBColor(SeizN + 7)))
            SeizN = 7
            Form2.TextOut(Gr3, 10, SeizN * 12 + 10, "製造年不明", FONT1, ColorTranslator.FromOle(33023))
            Gr3.Dispose()
        Else
            Form2.Picture3.Visible = False
        End If

        ' Txr limits the comparison to the typed length, so the filter matches on prefix; for
        ' example, "12" matches feeder 12xxxx in six-digit form.
        Txr = Len(Form2.Text2.Text)
        For I = 0 To TrDtN
            If Form2.選択フィーダ以外非表示ToolStripMenuItem.Checked = True And Form2.Text2.Text <> Microsoft.VisualBasic.Left(Format(TrFedNo(I), "000000"), Txr) Then Continue For


            ' The cheap world-space window test runs first; the exact pixel bounds check follows
            ' after any correction.
            If Trxy(0 + 2 * I) + 142 < limXMax And Trxy(1 + 2 * I) + 42 < limYMax And Trxy(0 + 2 * I) + 142 > limXMin And Trxy(1 + 2 * I) + 42 > limYMin Then
                ' Zx, ZyH and ZH keep their zero start values when correction is off, and are
                ' overwritten per item when it is on.
                If Form2.座標位置補正データToolStripMenuItem.Checked = True And MapSiz >= 6 Then
                    Zx = 座標補正.ZuXYZn(Trxy(2 * I), Trxy(2 * I + 1), ZyH, ZH)
                End If

                ' Pixel X grows to the right from Xmin; pixel Y (座標高) grows downward from YMax.
                loS = (Trxy(2 * I) + Zx + 142 - Xmin) / Xpc

                座標高 = (YMax - Trxy(1 + 2 * I) - ZyH - 42) / Ypc
                If loS >= 0 And 座標高 >= 0 And loS <= MapSizX And 座標高 <= MapSizY Then
                    If TrColor = 0 Then
                        Tcol = QBColor(TrFedNo(I) Mod 15)
                    ElseIf TrColor = 1 Then
                        ' Tap 5 shares the colour of tap 1.
                        tapN = TrTap(I)
                        If tapN = 5 Then tapN = 1
                        Tcol = QBColor(tapN + 8)
                    ElseIf TrColor = 3 Then
                        ' Modes 3 and 4 match the unpadded feeder number and, like the filter
                        ' above, the six-digit one.
                        If Form2.Text2.Text = Microsoft.VisualBasic.Left(TrFedNo(I) & "", Txr) Or Form2.Text2.Text = Microsoft.VisualBasic.Left(Format(TrFedNo(I), "000000"), Txr) Then Tcol = QBColor(12) Else Tcol = QBColor(7)
                    ElseIf TrColor = 4 Then
                        If Form2.Text2.Text = Microsoft.VisualBasic.Left(TrFedNo(I) & "", Txr) Or Form2.Text2.Text = Microsoft.VisualBasic.Left(Format(TrFedNo(I), "000000"), Txr) Then
                            Tcol = QBColor(TrTap(I) + 8)
                        Else
                            Tcol = QBColor(7)
                        End If
                    End If

                    ' A positive second entry means the point has a second record, so two nested
                    ' triangles are drawn (J = 0 and 1).
                    If TrYo(1 + 2 * I) > 0 Then
                        YochiHoN = 1
                    Else
                        YochiHoN = 0
                    End If
                    TrHyN += 1
                    ' HiTrHN grows in blocks of 101 slots, with Bunki as its current upper bound,
                    ' instead of resizing for every point.
                    If Bunki < TrHyN Then
                        Bunki = TrHyN + 100
                        ReDim Preserve HiTrHN(1, Bunki)
                    End If

                    ' Row 1 holds the Trxy index, and row 0 holds the correction result's
                    ' magnitude.
                    HiTrHN(1, TrHyN) = I
                    HiTrHN(0, TrHyN) = System.Math.Abs(ZH)

                    For J = 0 To YochiHoN

                        If TrColor = 2 Then
                            ' Age in five-year steps plus 7 gives the colour. Example: built 12
                            ' years ago gives 12\5=2, plus 7, which is QBColor(9).
                            SeizN = (Year(Now) - TrSeiz(J + 2 * I)) \ 5 + 7
                            ' A year far in the past, such as 0, gives a value over 100 and the
                            ' "unknown" colour; ages of 35 years and more are clamped to 13.
                            If SeizN > 100 Then
                                Tcol = 33023
                            ElseIf SeizN > 13 Then
                                Tcol = QBColor(13)
                            Else
                                Tcol = QBColor(SeizN)
                            End If
                        ElseIf TrColor = 5 Then
                            If TrKanri(J + 2 * I) > 0 Then
                                Tcol = QBColor(12)
                            Else
                                Tcol = QBColor(7)
                            End If
                        End If
                        ' Triangle size: 5 for a single record; 4 and 7 for a pair, so the two
                        ' nest.
                        traN = J * 3 + 5 - YochiHoN
                        ' Apex above the point and base corners at ±size×√3/2 (1.73 approximates
                        ' √3) make an upright equilateral triangle; the fourth point repeats the
                        ' apex to close the outline.
                        Points(0).X = loS
                        Points(0).Y = 座標高 - traN
                        Points(1).X = loS + traN * 1.73 / 2
                        Points(1).Y = 座標高 + traN / 2
                        Points(2).X = loS - traN * 1.73 / 2
                        Points(2).Y = 座標高 + traN / 2
                        Points(3).X = loS
                        Points(3).Y = 座標高 - traN
                        Dim myPen = New Pen(ColorTranslator.FromOle(Tcol), YochiN)
                        Gr.DrawLines(myPen, Points)
                        myPen.Dispose()
                    Next
                End If
            End If
        Next
        Gr.Dispose()
        FONT1.Dispose()
        Form2.Picture1.Refresh()
        Form2.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Draws Arxy points: nested downward triangles for the low three flag bits of Arshy, and a
    ''' translucent blue dot for bits 3–4. Each drawn point's index and |ZH| is appended to HiArHN.
    ''' </summary>
    Public Sub HiArPr()
        Dim I, J, YY1, YY As Integer
        Dim limXMax, limXMin, limYMax, limYMin As Single
        Dim xp, yp As Integer
        Dim Zx, ZyH As Single
        Dim ZH As Integer
        Dim Tcol As Integer
        Dim Gr As Graphics
        Dim Rect As Rectangle
        ' A count of 0 skips the layer here, while the loop bound is inclusive.
        If MapSiz < 4 Or ArDtN <= 0 Then
            ArHyN = -1
            Exit Sub
        End If
        If Form2.HiAr.Checked = False Then
            Form2.Cursor = System.Windows.Forms.Cursors.Default
            ArHyN = -1
            Exit Sub
        End If
        Gr = Form2.AutoGraphics(Form2.Picture1)

        ' Alpha 128 makes the dot half transparent so underlying lines stay visible.
        Dim SolidBrush1 As New SolidBrush(System.Drawing.Color.FromArgb(128, 0, 0, 255))
        Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor


        ' The window margin is half the size of the other layers' margin (0.005 instead of 0.01).
        limXMax = XE + (MapSizX + 200) / 2 * Xpc + 0.005
        limXMin = XE - (MapSizX + 200) / 2 * Xpc - 0.005
        limYMax = YN + (MapSizY + 200) / 2 * Ypc + 0.005
        limYMin = YN - (MapSizY + 200) / 2 * Ypc - 0.005
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc
        Dim YochiN As Short
        YochiN = 1
        ArHyN = -1
        Rect.Width = 7
        Rect.Height = 7

        For I = 0 To ArDtN
            If Arxy(2 * I) + 142 < limXMax And Arxy(1 + 2 * I) + 42 < limYMax And Arxy(2 * I) + 142 > limXMin And Arxy(1 + 2 * I) + 42 > limYMin Then


                If Form2.座標位置補正データToolStripMenuItem.Checked = True And MapSiz >= 6 Then
                    Zx = 座標補正.ZuXYZn(Arxy(2 * I), Arxy(2 * I + 1), ZyH, ZH)
                End If

                ' xp and yp are Integer, so pixel positions are rounded.
                xp = (Arxy(2 * I) + Zx + 142 - Xmin) / Xpc
                yp = (YMax - Arxy(1 + 2 * I) - ZyH - 42) / Ypc
                If xp >= 0 And yp >= 0 And xp <= MapSizX And yp <= MapSizY Then

                    ' The colour is the rounded square root of (Arshy\64) Mod 100; \ binds tighter
                    ' than Mod. Example: 576\64 = 9, √9 = 3, QBColor(3). The largest value, 99,
                    ' gives 10.
                    Tcol = QBColor(CInt(Math.Pow(Arshy(I) \ 64 Mod 100, 0.5)))

                    ArHyN += 1
                    ' HiArHN grows by exactly one slot per drawn point.
                    ReDim Preserve HiArHN(1, ArHyN)
                    HiArHN(1, ArHyN) = I
                    HiArHN(0, ArHyN) = System.Math.Abs(ZH)

                    ' Each set bit YY of the low three bits draws one triangle of size 3, 5 or 7.
                    ' Example: 5 sets bits 0 and 2, giving sizes 3 and 7.
                    J = Arshy(I) And &H7
                    If J > 0 Then
                        Dim myPen = New Pen(ColorTranslator.FromOle(Tcol), YochiN)
                        For YY = 0 To 2
                            If ((J) And (2 ^ YY)) = 0 Then Continue For
                            YY1 = 3 + YY * 2
                            ' These triangles point downward: the apex is below the point and the
                            ' base edge above it.
                            Gr.DrawLine(myPen, xp, yp + YY1, CSng(xp - YY1 * 1.73 / 2), CSng(yp - YY1 / 2))
                            Gr.DrawLine(myPen, CSng(xp - YY1 * 1.73 / 2), CSng(yp - YY1 / 2), CSng(xp + YY1 * 1.73 / 2), CSng(yp - YY1 / 2))
                            Gr.DrawLine(myPen, CSng(xp + YY1 * 1.73 / 2), CSng(yp - YY1 / 2), xp, yp + YY1)
                        Next
                        myPen.Dispose()
                    End If
                    ' 24 masks bits 3 and 4; either one draws the 7×7 dot centred on the point.
                    J = (Arshy(I) And 24)
                    If J > 0 Then
                        Rect.X = xp - 3
                        Rect.Y = yp - 3
                        Gr.FillEllipse(SolidBrush1, Rect)
                    End If
                End If
            End If
        Next
        Gr.Dispose()
        SolidBrush1.Dispose()
        Form2.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Draws small black circles for Kaixy points whose KaiYRY last digit exceeds 1, without
    ''' coordinate correction. hiGrN is rebuilt only when HigikoN was 0 or less on entry.
    ''' </summary>
    Public Sub KaiArPR()
        If MapSiz < 6 Then Exit Sub

        Dim I, J As Integer
        Dim Xp, Yp, X3 As Single
        Dim limXMax, limXMin, limYMax, limYMin As Single
        Dim K1, YochiN As Integer
        If Form2.HiAr.Checked = False Or KaiDtn <= 0 Then
            Form2.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        ' The circle radius is (X3+YochiN)×2, which is 4 pixels at large map sizes and otherwise
        ' 2.
        If MapSiz > 7 Then
            YochiN = 2
        Else
            YochiN = 1
        End If
        Dim Tkaipen As Pen
        Dim Gr As Graphics = Form2.AutoGraphics(Form2.Picture1)

        Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor


        limXMax = XE + (MapSizX + 200) / 2 * Xpc + 0.01
        limXMin = XE - (MapSizX + 200) / 2 * Xpc - 0.01
        limYMax = YN + (MapSizY + 200) / 2 * Ypc + 0.01
        limYMin = YN - (MapSizY + 200) / 2 * Ypc - 0.01
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc
        Dim TrSen As Short
        TrSen = 1

        ' J stays 0 only on this branch, so a positive HigikoN leaves the existing hiGrN list
        ' untouched.
        If HigikoN <= 0 Then
            HigikoN = -1
        Else
            J = 1
        End If

        For I = 0 To KaiDtn
            If KaiYRY(I) = -1 Then Continue For

            ' KaiYRY = −1 entries were already skipped; this also drops last digits 0 and 1.
            If Kaixy(2 * I) + 142 < limXMax And Kaixy(1 + 2 * I) + 42 < limYMax And Kaixy(2 * I) + 142 > limXMin And Kaixy(1 + 2 * I) + 42 > limYMin And KaiYRY(I) Mod 10 > 1 Then
                Xp = (Kaixy(2 * I) + 142 - Xmin) / Xpc
                Yp = (YMax - Kaixy(1 + 2 * I) - 42) / Ypc

                K1 = QBColor(0)
                If J = 0 Then
                    HigikoN += 1

                    ' Rows 0, 2 and 3 hold the index and pixel position; rows 1 and 4 are not set
                    ' here.
                    ReDim Preserve hiGrN(4, HigikoN)
                    hiGrN(0, HigikoN) = I
                    hiGrN(2, HigikoN) = Xp
                    hiGrN(3, HigikoN) = Yp
                End If
                X3 = 0
                Tkaipen = New Pen(ColorTranslator.FromOle(K1), TrSen)
                Gr.DrawEllipse(Tkaipen, Xp - (X3 + YochiN) * 2, Yp - (X3 + YochiN) * 2, (X3 + YochiN) * 2 * 2, (X3 + YochiN) * 2 * 2)
                Tkaipen.Dispose()

            End If
        Next
        Gr.Dispose()
        Form2.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Draws line segments from Loxy (four values per line: x1, y1, x2, y2) in LSortNo order.
    ''' Colour depends on the YouQ, L_Al or Hih option. Each drawn line's index and the |ixy2|
    ''' results for both ends are recorded in LoWnP.
    ''' </summary>
    Public Sub HiLoPr()
        Dim D As Integer = 0
        Dim I, J, YochiN As Integer
        Dim limXMax, limXMin, limYMax, limYMin As Single
        Dim X1, Y1, X2, Y2 As Short
        Dim XY1(1), XY2(1) As Single
        Dim ixy2(1) As Integer
        ' On exit LoWnP is reset to a single column and LoWN to −1, so no stale entries remain.
        If MapSiz < 6 Or LoDtn = 0 Or Form2.HiLo.Checked = False Then
            ReDim LoWnP(2, 0)
            LoWN = -1
            Exit Sub
        End If
        D = -1
        Dim Gr As Graphics = Form2.AutoGraphics(Form2.Picture1)

        Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor


        ' Unlike the other layers, this window is not widened by 200 pixels.
        limXMax = XE + MapSizX / 2 * Xpc + 0.009
        limXMin = XE - MapSizX / 2 * Xpc - 0.009
        limYMax = YN + MapSizY / 2 * Ypc + 0.007
        limYMin = YN - MapSizY / 2 * Ypc - 0.007
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc
        If MapSiz > 7 Then
            YochiN = 2
            Y2 = 2
        Else
            YochiN = 1
            Y2 = 1
        End If
        Dim myPen As Pen
        LoWN = -1
        ' Starting at LSatST and breaking out below both assume that LSortNo orders lines by
        ' ascending first-endpoint X.
        For I = Module2.LSatST(Xmin - 142) To LoDtn
            ' Only the first endpoint is tested here; a line that enters the view with its first
            ' end outside the window is skipped.
            If Loxy(4 * LSortNo(I)) + 142 < limXMax And Loxy(1 + 4 * LSortNo(I)) + 42 < limYMax And Loxy(4 * LSortNo(I)) + 142 > limXMin And Loxy(1 + 4 * LSortNo(I)) + 42 > limYMin Then

                ' XY1, XY2 and ixy2 stay at zero when correction is off; when it is on, both
                ' endpoints are corrected separately.
                If Form2.座標位置補正データToolStripMenuItem.Checked = True And MapSiz >= 6 Then
                    XY1(0) = 座標補正.ZuXYZn(Loxy(4 * LSortNo(I)), Loxy(1 + 4 * LSortNo(I)), XY2(0), ixy2(0))
                    XY1(1) = 座標補正.ZuXYZn(Loxy(2 + 4 * LSortNo(I)), Loxy(3 + 4 * LSortNo(I)), XY2(1), ixy2(1))
                End If
                X1 = (Loxy(4 * LSortNo(I)) + XY1(0) + 142 - Xmin) / Xpc
                Y1 = (YMax - Loxy(1 + 4 * LSortNo(I)) - XY2(0) - 42) / Ypc
                X2 = (Loxy(2 + 4 * LSortNo(I)) + XY1(1) + 142 - Xmin) / Xpc
                Y2 = (YMax - Loxy(3 + 4 * LSortNo(I)) - XY2(1) - 42) / Ypc
                ' A line is drawn if either endpoint lands inside the view.
                If (X1 >= 0 And Y1 >= 0 And X1 <= MapSizX And Y1 <= MapSizY) Or (X2 >= 0 And Y2 >= 0 And X2 <= MapSizX And Y2 <= MapSizY) Then
                    If Form2.Hih.Checked = True Then
                        If Math.Abs(X2 - X1) < Math.Abs(Y2 - Y1) Then
                            X1 = X1 - 2
                            X2 = X2 - 2
                        Else
                            Y1 = Y1 - 2
                            Y2 = Y2 - 2
                        End If
                    End If
                    If Form2.YouQ.Checked = True Then
                        ' Bits 12 and 13 (4096, 8192) take priority; the code digits live in the
                        ' low 12 bits.
                        If (LoSiz(LSortNo(I)) And 4096) > 0 Then
                            J = QBColor(12)
                        ElseIf (LoSiz(LSortNo(I)) And 8192) > 0 Then
                            J = QBColor(13)
                        Else
                            If (LoSiz(LSortNo(I)) And &HFFF) Mod 10 = 9 Then
                                J = QBColor(0)
                            Else
                                J = QBColor(8)
                            End If
                        End If


                    ElseIf Form2.L_Al.Checked = True Then

                        ' Compares the low 12 bits without their last digit. Example: 325 gives
                        ' 32, which is drawn in red.
                        If Math.Abs(LoSiz(LSortNo(I)) And &HFFF) \ 10 = 32 Or Math.Abs(LoSiz(LSortNo(I)) And &HFFF) \ 10 = 58 Or Math.Abs(LoSiz(LSortNo(I)) And &HFFF) \ 10 = 95 Then
                            J = QBColor(12)
                        Else
                            J = QBColor(8)
                        End If

                    ElseIf Form2.Hih.Checked = False Then
                        ' A last digit d gives colour ((d + 8) Mod 17) Mod 16; for example, 8 and
                        ' 9 give 0, which is black.
                        J = QBColor((((((LoSiz(LSortNo(I))) And &HFFF) Mod 10) + 8) Mod 17) Mod 16)
                    Else
                        If (LoSiz(LSortNo(I)) And &HFFF) Mod 10 = 9 Then
                            J = QBColor(0)
                        Else
                            J = QBColor(8)
                        End If

                    End If

                    ' A second endpoint that maps to pixel (0,0) is not drawn.
                    If X2 <> 0 Or Y2 <> 0 Then
                        myPen = New Pen(ColorTranslator.FromOle(J), YochiN)
                        Gr.DrawLine(myPen, X1, Y1, X2, Y2)
                        myPen.Dispose()

                        ' Given the early exit for MapSiz < 6, this block runs for every drawn
                        ' line.
                        If MapSiz >= 6 Then
                            myPen = New Pen(ColorTranslator.FromOle(QBColor(8)), YochiN)
                            Gr.DrawEllipse(myPen, X1 - 1, Y1 - 1, 2, 2)
                            Gr.DrawEllipse(myPen, X2 - 1, Y2 - 1, 2, 2)
                            myPen.Dispose()
                            ' LoWnP grows in blocks of 101 columns, with D as its current upper
                            ' bound.
                            LoWN += 1
                            If D < LoWN Then
                                D = LoWN + 100
                                ReDim Preserve LoWnP(2, D)
                            End If
                            LoWnP(2, LoWN) = LSortNo(I)
                            LoWnP(0, LoWN) = System.Math.Abs(ixy2(0))
                            LoWnP(1, LoWN) = System.Math.Abs(ixy2(1))

                        End If
                    End If
                End If


            End If

            If limXMax - 142 + 0.006 < Loxy(4 * LSortNo(I)) Then Exit For '繰り返しの中止
        Next
        ' KisuuPoint is converted without the 142/42 offsets and without the correction used for
        ' the other layers.
        If MapSiz > 5 And KisuuMax > 0 Then
            Dim circlePen As Pen
            For I = 0 To KisuuMax - 1
                X1 = (KisuuPoint(0, I) - Xmin) / Xpc
                Y1 = (YMax - KisuuPoint(1, I)) / Ypc
                circlePen = New Pen(ColorTranslator.FromOle(QBColor(12)), YochiN)
                Gr.DrawEllipse(circlePen, X1 - 1, Y1 - 1, 2, 2)
                circlePen.Dispose()
            Next

        End If

        Gr.Dispose()
        Form2.Panel1.Refresh()

        Form2.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

End Module
