' Draws overlays onto Form2.Picture1 from module-level coordinate arrays and view settings. Lo95Pr
' and Lo200Pr turn four-value segment records into pixel lines and record which segments were
' drawn in HiWnP and HiZure. HiKaiPr turns two-value point records into circles and saves each
' circle's pixel position and overlap count in hiGrN; it then calls KaiNoPr, which labels those
' circles from hiGrN, so hiGrN and HigikoN must be filled first. Each drawing routine sets YMax
' and Xmin from XE, YN, Xpc, Ypc, MapSizX and MapSizY. Fnx and Fny turn digit positions of a coded
' string into X and Y values.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.Text
Imports VB = Microsoft.VisualBasic
Imports VBCompat = Microsoft.VisualBasic.Compatibility

Partial Module Module1


    ''' <summary>
    ''' Draws each Lo95xy segment whose start point falls in the widened view. In detail mode it
    ''' stores drawn segment indices in row 2 of HiWnP and their side shifts in HiZure, with HiWN
    ''' holding the last used column.
    ''' </summary>
    Public Sub Lo95Pr()

        Dim i As Integer
        Dim xpw As Single, xmw As Single, ypw As Single, ymw As Single
        Dim Red As Integer, HisetsuPnA As Integer, HisetsuPnB As Integer, HisetsuX As Integer, HisetsuY As Integer
        Dim HisetsuPnA1 As Integer, HisetsuPnB1 As Integer, HisetsuX1 As Integer, HisetsuY1 As Integer
        Dim HihCol1 As Integer, Dashline As Short, HiWxY As Short, Xta As Short
        Dim G_Color As Color
        Dim HiWidS As Integer, CPBoxO As System.Drawing.Graphics, MySBrush As System.Drawing.SolidBrush
        Dim MyRect As Rectangle
        Dim MyPen As System.Drawing.Pen

        ' A failing statement is skipped and the loop goes on.
        On Error Resume Next

        ' Leaving here keeps HiWnP and HiWN exactly as the previous draw left them.
        If Form2.SQToolStripMenuItem.Checked = False Then Exit Sub

        ' Resetting to a single column with HiWN = -1 gives later readers of HiWnP an empty list.
        If Form2.Hih.Checked = False Or MapSiz < 0 Then
            ReDim HiWnP(2, 0) : HiWN = -1
            Exit Sub
        Else
            ' Below scale 3, only colour mode 8 goes on to draw.
            If HihCol <> 8 And MapSiz < 3 Then
                ReDim HiWnP(2, 0) : HiWN = -1
                Exit Sub
            End If
        End If

        Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' The window is the view centre plus or minus half of (MapSizX + 200) pixels in world
        ' units, so segments that start up to 100 pixels beyond each edge still draw. For example,
        ' MapSizX = 800 and Xpc = 0.001 give XE ± 0.5.
        xpw = XE + (MapSizX + 200) / 2 * Xpc
        xmw = XE - (MapSizX + 200) / 2 * Xpc
        ypw = YN + (MapSizY + 200) / 2 * Ypc
        ymw = YN - (MapSizY + 200) / 2 * Ypc

        ' YMax and Xmin are the world coordinates of the picture's top-left corner. Pixel x = (wx
        ' - Xmin) / Xpc and pixel y = (YMax - wy) / Ypc, so y is flipped because screen y grows
        ' downward.
        YMax = YN + MapSizY / 2 * Ypc : Xmin = XE - MapSizX / 2 * Xpc

        HiWN = -1 : HiWidS = -1
        Red = Len(Form2.Text2.Text)
        CPBoxO = Form2.AutoGraphics(Form2.Picture1)

        ' The upper bound is inclusive. Segment i occupies Lo95xy(4i) to Lo95xy(4i+3) as start X,
        ' start Y, end X and end Y.
        For i = 0 To Lo95N
            If Form2.HiWid(0).Checked = True Then
                ' Dashline serves as both pen width and style. The low bit of Lo95Ho gives 1
                ' (dashed, width 1) when even and 2 (solid, width 2) when odd. HiWxY is the step
                ' used to shift overlapping lines.
                Dashline = 1 + (Lo95Ho(i) And 1)
                HiWxY = 2
            Else : If Form2.HiWid(1).Checked = True Then
                    Dashline = 2 : HiWxY = 2
                Else : Dashline = 2 : HiWxY = 1
                End If
            End If
            ' Below scale 3, a segment draws only in colour mode 8 and only when its HiTeiden
            ' entry is nonzero.
            If MapSiz < 3 And (HihCol <> 8 Or HiTeiden(i) = 0) Then Continue For

            ' Only the start point is tested against the window, so the end point may lie far
            ' outside it. The +142 and +42 offsets are applied here and in the conversion below.
            If Lo95xy(4 * i) + 142 < xpw And Lo95xy(1 + 4 * i) + 42 < ypw And Lo95xy(4 * i) + 142 > xmw And Lo95xy(1 + 4 * i) + 42 > ymw Then
                ' Example: if X + 142 - Xmin = 0.25 and Xpc = 0.001, the pixel is 250. CInt rounds
                ' to the nearest pixel.
                HisetsuPnA = CInt((Lo95xy(4 * i) + 142 - Xmin) / Xpc) : HisetsuPnA1 = CInt((YMax - Lo95xy(1 + 4 * i) - 42) / Ypc)
                HisetsuPnB = CInt((Lo95xy(2 + 4 * i) + 142 - Xmin) / Xpc) : HisetsuPnB1 = CInt((YMax - Lo95xy(3 + 4 * i) - 42) / Ypc)
                HihCol1 = QBColor(12)
                ' Below scale 5 the shift step is zero, so overlapping lines are not separated.
                If MapSiz < 5 Then HiWxY = 0

                ' HisetsuX, HisetsuX1, HisetsuY and HisetsuY1 hold the previous segment's
                ' unshifted pixels, starting at 0. A repeat of that segment is moved 2·HiWxY
                ' across its longer direction. Example: with HiWxY = 2, a mostly horizontal repeat
                ' moves down 4 and Xta = 4, while a mostly vertical one moves right 4 and Xta =
                ' -4.
                If HisetsuX = HisetsuPnA And HisetsuX1 = HisetsuPnB And HisetsuY = HisetsuPnA1 And HisetsuY1 = HisetsuPnB1 Then
                    HisetsuX = HisetsuPnA : HisetsuX1 = HisetsuPnB : HisetsuY = HisetsuPnA1 : HisetsuY1 = HisetsuPnB1
                    If Math.Abs(HisetsuPnB - HisetsuPnA) >= Math.Abs(HisetsuPnB1 - HisetsuPnA1) Then ' Y移動
                        HisetsuPnA1 += HiWxY * 2 : HisetsuPnB1 += HiWxY * 2 : Xta = HiWxY * 2
                    Else
                        HisetsuPnA += HiWxY * 2 : HisetsuPnB += HiWxY * 2 : Xta = HiWxY * -2
                    End If
                Else
                    HisetsuX = HisetsuPnA : HisetsuX1 = HisetsuPnB : HisetsuY = HisetsuPnA1 : HisetsuY1 = HisetsuPnB1 : Xta = 0
                End If

                ' A segment whose end pixel converts to (0,0) is not drawn.
                If HisetsuPnB <> 0 Or HisetsuPnB1 <> 0 Then '表示対象
                    G_Color = System.Drawing.ColorTranslator.FromOle(HihCol1)
                    MyPen = New System.Drawing.Pen(G_Color, Dashline)
                    Select Case Dashline
                        Case 1 : MyPen.DashStyle = Drawing2D.DashStyle.Dash
                        Case 2 : MyPen.DashStyle = Drawing2D.DashStyle.Solid
                        Case 3 : MyPen.DashStyle = Drawing2D.DashStyle.DashDot
                    End Select
                    ' Above scale 5, the line gets 2×2 grey markers at its unshifted ends and is
                    ' recorded. At lower scales it is only drawn.
                    If MapSiz > 5 Then
                        CPBoxO.DrawLine(MyPen, CInt(HisetsuPnA), CInt(HisetsuPnA1), CInt(HisetsuPnB), CInt(HisetsuPnB1))

                        MySBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(8)))
                        MyRect.X = HisetsuX - 1 : MyRect.Y = HisetsuY - 1 : MyRect.Width = 2 : MyRect.Height = 2
                        CPBoxO.FillRectangle(MySBrush, MyRect)
                        MyRect.X = HisetsuX1 - 1 : MyRect.Y = HisetsuY1 - 1 : MyRect.Width = 2 : MyRect.Height = 2
                        CPBoxO.FillRectangle(MySBrush, MyRect)
                        MySBrush.Dispose()

                        ' The single-line If makes the whole chain conditional. When HiWN passes
                        ' capacity, both arrays grow to HiWN + 1000 while keeping their contents.
                        ' The first record therefore sizes them to column 1000.
                        HiWN += 1 : If HiWN > HiWidS Then HiWidS = HiWN + 1000 : ReDim Preserve HiWnP(2, HiWidS), HiZure(HiWidS)
                        ' Only row 2 of HiWnP is written here. The sign of Xta tells whether the
                        ' shift was vertical (positive) or horizontal (negative).
                        HiWnP(2, HiWN) = i : HiZure(HiWN) = Xta
                    Else
                        ' The pen is rebuilt with identical settings and the line is drawn without
                        ' markers or a record.
                        MyPen.Dispose()
                        G_Color = System.Drawing.ColorTranslator.FromOle(HihCol1)
                        MyPen = New System.Drawing.Pen(G_Color, Dashline)
                        Select Case Dashline
                            Case 1 : MyPen.DashStyle = Drawing2D.DashStyle.Dash
                            Case 2 : MyPen.DashStyle = Drawing2D.DashStyle.Solid
                            Case 3 : MyPen.DashStyle = Drawing2D.DashStyle.DashDot
                        End Select
                        CPBoxO.DrawLine(MyPen, CInt(HisetsuPnA), CInt(HisetsuPnA1), CInt(HisetsuPnB), CInt(HisetsuPnB1))
                    End If
                    MyPen.Dispose()
                End If
            End If
        Next i
        ' The graphics object is disposed only after the loop, since all segments share it.
        Dashline = 0
        Form2.Cursor = System.Windows.Forms.Cursors.Default
        CPBoxO.Dispose()

    End Sub
    ''' <summary>
    ''' Follows the same steps as Lo95Pr but is gated by SQToolStripMenuItem1 and reads Lo200xy,
    ''' Lo200Ho and Lo200N. It writes the same HiWnP, HiZure and HiWN, so whichever routine runs
    ''' last leaves its list there. HiTeiden is indexed by the same i.
    ''' </summary>
    Public Sub Lo200Pr()

        Dim i As Integer
        Dim xpw As Single, xmw As Single, ypw As Single, ymw As Single
        Dim Red As Integer, HisetsuPnA As Integer, HisetsuPnB As Integer, HisetsuX As Integer, HisetsuY As Integer
        Dim HisetsuPnA1 As Integer, HisetsuPnB1 As Integer, HisetsuX1 As Integer, HisetsuY1 As Integer
        Dim HihCol1 As Integer, Dashline As Short, HiWxY As Short, Xta As Short
        Dim G_Color As Color
        Dim HiWidS As Integer, CPBoxO As System.Drawing.Graphics, MySBrush As System.Drawing.SolidBrush
        Dim MyRect As Rectangle
        Dim MyPen As System.Drawing.Pen

        On Error Resume Next

        ' Leaving here keeps HiWnP and HiWN as the previous draw left them.
        If Form2.SQToolStripMenuItem1.Checked = False Then Exit Sub

        If Form2.Hih.Checked = False Or MapSiz < 0 Then
            ReDim HiWnP(2, 0) : HiWN = -1
            Exit Sub
        Else
            If HihCol <> 8 And MapSiz < 3 Then
                ReDim HiWnP(2, 0) : HiWN = -1
                Exit Sub
            End If
        End If

        Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor

        xpw = XE + (MapSizX + 200) / 2 * Xpc
        xmw = XE - (MapSizX + 200) / 2 * Xpc
        ypw = YN + (MapSizY + 200) / 2 * Ypc
        ymw = YN - (MapSizY + 200) / 2 * Ypc

        YMax = YN + MapSizY / 2 * Ypc : Xmin = XE - MapSizX / 2 * Xpc

        HiWN = -1 : HiWidS = -1
        Red = Len(Form2.Text2.Text)
        CPBoxO = Form2.AutoGraphics(Form2.Picture1)

        For i = 0 To Lo200N
            If Form2.HiWid(0).Checked = True Then
                Dashline = 1 + (Lo200Ho(i) And 1)
                HiWxY = 2
            Else : If Form2.HiWid(1).Checked = True Then
                    Dashline = 2 : HiWxY = 2
                Else : Dashline = 2 : HiWxY = 1
                End If
            End If
            ' Below scale 3, a segment draws only in colour mode 8 with a nonzero HiTeiden entry.
            If MapSiz < 3 And (HihCol <> 8 Or HiTeiden(i) = 0) Then Continue For

            ' Only the start point is tested. The end pixel may fall off the picture.
            If Lo200xy(4 * i) + 142 < xpw And Lo200xy(1 + 4 * i) + 42 < ypw And Lo200xy(4 * i) + 142 > xmw And Lo200xy(1 + 4 * i) + 42 > ymw Then
                HisetsuPnA = CInt((Lo200xy(4 * i) + 142 - Xmin) / Xpc) : HisetsuPnA1 = CInt((YMax - Lo200xy(1 + 4 * i) - 42) / Ypc)
                HisetsuPnB = CInt((Lo200xy(2 + 4 * i) + 142 - Xmin) / Xpc) : HisetsuPnB1 = CInt((YMax - Lo200xy(3 + 4 * i) - 42) / Ypc)
                HihCol1 = QBColor(12)
                If MapSiz < 5 Then HiWxY = 0

                ' A repeat of the previous segment is shifted 2·HiWxY across its longer direction,
                ' and Xta keeps the signed shift.
                If HisetsuX = HisetsuPnA And HisetsuX1 = HisetsuPnB And HisetsuY = HisetsuPnA1 And HisetsuY1 = HisetsuPnB1 Then
                    HisetsuX = HisetsuPnA : HisetsuX1 = HisetsuPnB : HisetsuY = HisetsuPnA1 : HisetsuY1 = HisetsuPnB1
                    If Math.Abs(HisetsuPnB - HisetsuPnA) >= Math.Abs(HisetsuPnB1 - HisetsuPnA1) Then ' Y移動
                        HisetsuPnA1 += HiWxY * 2 : HisetsuPnB1 += HiWxY * 2 : Xta = HiWxY * 2
                    Else
                        HisetsuPnA += HiWxY * 2 : HisetsuPnB += HiWxY * 2 : Xta = HiWxY * -2
                    End If
                Else
                    HisetsuX = HisetsuPnA : HisetsuX1 = HisetsuPnB : HisetsuY = HisetsuPnA1 : HisetsuY1 = HisetsuPnB1 : Xta = 0
                End If

                If HisetsuPnB <> 0 Or HisetsuPnB1 <> 0 Then '表示対象
                    G_Color = System.Drawing.ColorTranslator.FromOle(HihCol1)
                    MyPen = New System.Drawing.Pen(G_Color, Dashline)
                    Select Case Dashline
                        Case 1 : MyPen.DashStyle = Drawing2D.DashStyle.Dash
                        Case 2 : MyPen.DashStyle = Drawing2D.DashStyle.Solid
                        Case 3 : MyPen.DashStyle = Drawing2D.DashStyle.DashDot
                    End Select
                    ' Above scale 5 the segment gets end markers and is recorded in HiWnP and
                    ' HiZure. Otherwise only the line is drawn.
                    If MapSiz > 5 Then
                        CPBoxO.DrawLine(MyPen, CInt(HisetsuPnA), CInt(HisetsuPnA1), CInt(HisetsuPnB), CInt(HisetsuPnB1))

                        MySBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(8)))
                        MyRect.X = HisetsuX - 1 : MyRect.Y = HisetsuY - 1 : MyRect.Width = 2 : MyRect.Height = 2
                        CPBoxO.FillRectangle(MySBrush, MyRect)
                        MyRect.X = HisetsuX1 - 1 : MyRect.Y = HisetsuY1 - 1 : MyRect.Width = 2 : MyRect.Height = 2
                        CPBoxO.FillRectangle(MySBrush, MyRect)
                        MySBrush.Dispose()

                        ' Capacity grows in steps of 1001 columns, and Preserve keeps earlier
                        ' entries.
                        HiWN += 1 : If HiWN > HiWidS Then HiWidS = HiWN + 1000 : ReDim Preserve HiWnP(2, HiWidS), HiZure(HiWidS)
                        HiWnP(2, HiWN) = i : HiZure(HiWN) = Xta
                    Else
                        MyPen.Dispose()
                        G_Color = System.Drawing.ColorTranslator.FromOle(HihCol1)
                        MyPen = New System.Drawing.Pen(G_Color, Dashline)
                        Select Case Dashline
                            Case 1 : MyPen.DashStyle = Drawing2D.DashStyle.Dash
                            Case 2 : MyPen.DashStyle = Drawing2D.DashStyle.Solid
                            Case 3 : MyPen.DashStyle = Drawing2D.DashStyle.DashDot
                        End Select
                        CPBoxO.DrawLine(MyPen, CInt(HisetsuPnA), CInt(HisetsuPnA1), CInt(HisetsuPnB), CInt(HisetsuPnB1))
                    End If
                    MyPen.Dispose()
                End If
            End If
        Next i
        Dashline = 0
        Form2.Cursor = System.Windows.Forms.Cursors.Default
        CPBoxO.Dispose()

    End Sub
    ''' <summary>
    ''' Digit 3 picks the base: 9 gives 130 + 9 = 139, and 0–8 give 140–148. Digits 5, 7 and 9 plus
    ''' the two characters at 12 form a fraction over 80000. Example: digit 3 = 3, digits 1, 2, 3
    ''' and "45" give 143 + 12345/80000 ≈ 143.154. Val turns missing or non-numeric parts into 0.
    ''' </summary>
    Public Function Fnx(ByRef G As String) As Single
        Dim Ft As Double
        If Val(Mid(G, 3, 1)) = 9 Then Ft = 130 Else Ft = 140
        Ft = Ft + Val(Mid(G, 3, 1))
        Ft = Ft + (Val(Mid(G, 5, 1)) * 10000 + Val(Mid(G, 7, 1)) * 1000 + Val(Mid(G, 9, 1)) * 100 + Val(Mid(G, 12, 2))) / 80000
        Fnx = Ft
    End Function
    ''' <summary>
    ''' Digit 2 counts in steps of 2/3. Digits 4, 6 and 8 and the pair at 10, scaled by 100/GoMax,
    ''' form a fraction over 120000, and 40 is added. Example: digit 2 = 5, digits 1, 2, 3, "50" and
    ''' GoMax = 100 give 40 + 3.333 + 12350/120000 ≈ 43.436.
    ''' </summary>
    Public Function Fny(ByRef G As String) As Single
        Dim Ft As Double
        Ft = Val(Mid(G, 2, 1)) * 2 / 3 + (Val(Mid(G, 4, 1)) * 10000 + Val(Mid(G, 6, 1)) * 1000 + Val(Mid(G, 8, 1)) * 100 + Val(Mid(G, 10, 2)) * 100 / GoMax) / 120000
        Fny = Ft + 40
    End Function

    ''' <summary>
    ''' Draws circles for Kaixy records inside the view and records each drawn circle in hiGrN.
    ''' HigikoN holds the last used column. It then calls KaiNoPr, which reads those columns.
    ''' </summary>
    Public Sub HiKaiPr()

        Dim i As Integer, KariX As Short, KariY As Short
        Dim Xmn As Single, Ymx, Xmx, Ymn As Single, ZurePN As Integer
        Dim RedLen As Integer, HziPbo As Short, KasaneN As Short
        Dim Dan As Short, HihCol1 As Integer
        Dim KaiPixel As Short, KaiRada As Single
        Dim Xmv, Ymv As Single, Gt As Short
        Dim MaeX As Short, MaeY As Short, GrMax As Short

        ' Starting capacity at -1 makes the first recorded circle allocate hiGrN.
        GrMax = -1

        ' These two calls run before any early exit, at every scale.
        If Form2.ENo.Checked = True Then Call DNoPoint()
        If JyX > 0 And JyY > 0 Then Call JyuPoint()

        ' Below scale 5, clearing HigikoN makes KaiNoPr draw nothing.
        If MapSiz < 5 Then HigikoN = -1 : Call FusenPR() : Exit Sub

        ' With neither circle group selected, the label toggle is disabled and HiArPr and FusenPR
        ' draw instead.
        If Form2.HiKai(0).Checked = False And Form2.HiKai(1).Checked = False Then
            Form2.Cursor = System.Windows.Forms.Cursors.Default
            HigikoN = -1 : Form2.KaiNohyo.Enabled = False : Call HiArPr() : Call FusenPR()
            Exit Sub
        Else : Form2.KaiNohyo.Enabled = True
        End If
        ' KaiPixel is the radius unit: 2 pixels per unit above scale 7, and 1 otherwise.
        If MapSiz > 7 Then KaiPixel = 2 Else KaiPixel = 1
        Dim HyXY(1) As Integer
        Dim CPBoxO As System.Drawing.Graphics
        Dim MyPen As System.Drawing.Pen

        CPBoxO = Form2.AutoGraphics(Form2.Picture1)
        Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' This is the same widened window as the line routines, padded by 0.005 world units on
        ' each side.
        Xmx = XE + (MapSizX + 200) / 2 * Xpc + 0.005 : Xmn = XE - (MapSizX + 200) / 2 * Xpc - 0.005 : Ymx = YN + (MapSizY + 200) / 2 * Ypc + 0.005
        Ymn = YN - (MapSizY + 200) / 2 * Ypc - 0.005 : YMax = YN + MapSizY / 2 * Ypc : Xmin = XE - MapSizX / 2 * Xpc
        Gt = 1 : HigikoN = -1 : RedLen = Len(Form2.Text2.Text)

        If KaiDtn < 0 Then CPBoxO.Dispose() : Form2.Cursor = System.Windows.Forms.Cursors.Default : Exit Sub

        For i = 0 To KaiDtn
            ' A KaiYRY value of -1 marks a record that is never drawn.
            If KaiYRY(i) = -1 Then Continue For
            ' The filter compares Text2 with the six-digit zero-padded KaiFedNo cut to Text2's
            ' length. Example: "0123" matches 12345 because "012345" starts with "0123". An empty
            ' Text2 matches every record.
            If Form2.選択フィーダ以外非表示ToolStripMenuItem.Checked = True Then If Form2.Text2.Text <> Left(Format(KaiFedNo(i), "000000"), RedLen) Then Continue For
            If Kaixy(2 * i) + 142 < Xmx And Kaixy(1 + 2 * i) + 42 < Ymx And Kaixy(2 * i) + 142 > Xmn And Kaixy(1 + 2 * i) + 42 > Ymn Then
                ' HyXY(1) is 0, so the colour filters below also accept a Text2 that is a prefix
                ' of "0".
                HyXY(0) = KaiFedNo(i) : HyXY(1) = 0
                ' The correction applies only when its menu item is checked and the scale is at
                ' least 6. The call's result becomes the X offset Xmv, and Ymv and ZurePN are
                ' passed in with it.
                If Form2.座標位置補正データToolStripMenuItem.Checked = True And MapSiz >= 6 Then
                    Xmv = 座標補正.ZuXYZn(Kaixy(2 * i), Kaixy(1 + 2 * i), Ymv, ZurePN)
                End If
                KariX = CShort((Kaixy(2 * i) + Xmv + 142 - Xmin) / Xpc) : KariY = CShort((YMax - Kaixy(1 + 2 * i) - Ymv - 42) / Ypc)
                ' Records whose pixel falls outside the picture are neither drawn nor recorded.
                If KariX >= 0 And KariY >= 0 And KariX <= MapSizX And KariY <= MapSizY Then
                    ' Example for schemes 1 and 3: KaiYRY 2315 has hundreds digit 3 and gets
                    ' QBColor(11), while digits 5 and 6 both give QBColor(13). Scheme 2 gives
                    ' QBColor(9) for even KaiJotai and QBColor(12) for odd. Schemes 3–5 use
                    ' schemes 1, 2 and 0 only for records matching Text2, and white otherwise.
                    If KaiColor = 0 Then                    ' フィーダー番号による色分け
                        HihCol1 = QBColor(KaiFedNo(i) Mod 15)
                    ElseIf KaiColor = 1 Then
                        HziPbo = CShort((KaiYRY(i) \ 100) Mod 10) : If HziPbo = 6 Then HziPbo = 5
                        HihCol1 = QBColor(HziPbo + 8)
                    ElseIf KaiColor = 2 Then
                        HihCol1 = QBColor((KaiJotai(i) Mod 2) * 3 + 9)
                    ElseIf KaiColor = 3 Then
                        If Form2.Text2.Text = Left(HyXY(0), RedLen) Or Form2.Text2.Text = Left(HyXY(1), RedLen) Or Form2.Text2.Text = Left(Format(HyXY(0), "000000"), RedLen) Then
                            HziPbo = CShort((KaiYRY(i) \ 100) Mod 10)
                            If HziPbo = 6 Then HziPbo = 5
                            HihCol1 = QBColor(HziPbo + 8)
                        Else
                            HihCol1 = QBColor(7)                '白
                        End If
                    ElseIf KaiColor = 4 Then
                        If Form2.Text2.Text = Left(HyXY(0), RedLen) Or Form2.Text2.Text = Left(HyXY(1), RedLen) Or Form2.Text2.Text = Left(Format(HyXY(0), "000000"), RedLen) Then
                            HihCol1 = QBColor((KaiJotai(i) Mod 2) * 3 + 9)
                        Else
                            HihCol1 = QBColor(7)                '白
                        End If
                    ElseIf KaiColor = 5 Then
                        If Form2.Text2.Text = Left(HyXY(0), RedLen) Or Form2.Text2.Text = Left(HyXY(1), RedLen) Or Form2.Text2.Text = Left(Format(HyXY(0), "000000"), RedLen) Then
                            HihCol1 = QBColor(KaiFedNo(i) Mod 15)
                        Else
                            HihCol1 = QBColor(7)                '白
                        End If
                    ElseIf KaiColor = 6 Then
                        HihCol1 = QBColor(0)
                    End If

                    ' Records with KaiYRY from 1001 to 4999 get a second, larger circle.
                    If KaiYRY(i) > 1000 And KaiYRY(i) < 5000 Then Dan = 1 Else Dan = 0

                    ' The tens digit of KaiYRY splits records into two groups: digit 1 goes to
                    ' HiKai(1) and any other digit to HiKai(0). Example: 2315 has tens digit 1.
                    If Form2.HiKai(0).Checked = True Then
                        If (KaiYRY(i) \ 10) Mod 10 <> 1 Then
                            If MapSiz < 8 Then
                                ' Below scale 8, a record at the same pixel as the last kept one
                                ' is skipped when its units digit exceeds 3. At scale 8 and above,
                                ' KaiMov is given the position instead.
                                If MaeX = KariX And MaeY = KariY And (KaiYRY(i) Mod 10) > 3 Then Continue For
                            Else
                                Call KaiMov(KaiJotai(i), KariX, KariY)
                            End If
                            HigikoN += 1
                            ' hiGrN grows by 101 columns whenever HigikoN passes its capacity, and
                            ' earlier entries are preserved.
                            If GrMax < HigikoN Then
                                GrMax = HigikoN + 100 : ReDim Preserve hiGrN(4, GrMax)
                            End If
                            ' MaeX and MaeY keep the first position of a run of identical pixels,
                            ' so later records in the run are nudged 5 pixels by count. Example:
                            ' three records at (100,50) draw at (100,50), (95,50) and (100,45).
                            ' Counts above 5 are not nudged.
                            If MaeX = KariX And MaeY = KariY Then
                                KasaneN += 1
                                Select Case KasaneN
                                    Case 1 : KariX = KariX - 5 : Case 2 : KariY = KariY - 5
                                    Case 3 : KariY = KariY + 5 : Case 4 : KariX = KariX - 5 : KariY = KariY - 5
                                    Case 5 : KariX = KariX - 5 : KariY = KariY + 5
                                End Select
                            Else
                                KasaneN = 0 : MaeY = KariY : MaeX = KariX
                            End If
                            ' Row 0 is the record index, row 1 the overlap count used by KaiNoPr
                            ' to place labels, rows 2–3 the drawn pixel, and row 4 the absolute
                            ' ZurePN.
                            hiGrN(0, HigikoN) = i : hiGrN(1, HigikoN) = KasaneN : hiGrN(2, HigikoN) = KariX : hiGrN(3, HigikoN) = KariY : hiGrN(4, HigikoN) = Math.Abs(ZurePN)

                            MyPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(HihCol1), Gt)
                            ' The radius is (KaiRada + KaiPixel)·2. Example: KaiPixel = 2 and Dan
                            ' = 1 give circles of radius 4 and 6.
                            For KaiRada = 0 To Dan
                                CPBoxO.DrawEllipse(MyPen, KariX - (KaiRada + KaiPixel) * 2, KariY - (KaiRada + KaiPixel) * 2, (KaiRada + KaiPixel) * 2 * 2, (KaiRada + KaiPixel) * 2 * 2)
                            Next KaiRada
                            MyPen.Dispose()
                        End If
                    End If

                    If Form2.HiKai(1).Checked = True Then
                        If (KaiYRY(i) \ 10) Mod 10 = 1 Then
                            If MapSiz < 8 Then
                                If MaeX = KariX And MaeY = KariY And (KaiYRY(i) Mod 10) > 3 Then Continue For
                            Else
                                Call KaiMov(KaiJotai(i), KariX, KariY)
                            End If
                            HigikoN += 1
                            If GrMax < HigikoN Then
                                GrMax = HigikoN + 100 : ReDim Preserve hiGrN(4, GrMax)
                            End If
                            ' This group's nudge pattern differs from the first in case 4, which
                            ' moves right 5 pixels and adds no case 5.
                            If MaeX = KariX And MaeY = KariY Then
                                KasaneN += 1
                                Select Case KasaneN
                                    Case 1 : KariX = KariX - 5 : Case 2 : KariY = KariY - 5
                                    Case 3 : KariY = KariY + 5 : Case 4 : KariX = KariX + 5
                                End Select
                            Else
                                KasaneN = 0 : MaeY = KariY : MaeX = KariX
                            End If
                            ' Row 4 is not written for this group, so it keeps any earlier value.
                            hiGrN(0, HigikoN) = i : hiGrN(1, HigikoN) = KasaneN : hiGrN(2, HigikoN) = KariX : hiGrN(3, HigikoN) = KariY

                            MyPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(HihCol1), Gt)
                            ' KaiRada = -1 gives radius (KaiPixel - 1)·2: a zero-size circle at
                            ' KaiPixel 1 and radius 2 at KaiPixel 2.
                            KaiRada = -1
                            CPBoxO.DrawEllipse(MyPen, KariX - (KaiRada + KaiPixel) * 2, KariY - (KaiRada + KaiPixel) * 2, (KaiRada + KaiPixel) * 2 * 2, (KaiRada + KaiPixel) * 2 * 2)
                            MyPen.Dispose()

                        End If
                    End If


                End If
            End If
        Next i
        CPBoxO.Dispose()
        ' Labels are drawn after all circles so they use the final hiGrN and HigikoN.
        Call KaiNoPr() : Form2.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Labels each hiGrN column with the 開閉器No of its record, placed near the drawn pixel and
    ''' offset by the overlap count. The label is grey when a filtering colour scheme is active and
    ''' the record does not match Text2, and black otherwise.
    ''' </summary>
    Public Sub KaiNoPr()

        ' This only has something to draw after HiKaiPr has recorded at least one circle at scale
        ' 5 or above.
        If MapSiz < 5 Or HigikoN < 0 Then Exit Sub
        If Form2.KaiNohyo.Checked = False Then Exit Sub

        Dim G_Color As Color
        Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim Red2 As Integer, RedX As Integer, Cf1 As Short, Cf2 As Short
        Dim Cf3 As String = "", Cf4 As String = ""

        ' The font is 8 points with character set 128.
        Dim MyFont As System.Drawing.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Dim MySBrush As System.Drawing.SolidBrush
        Dim CPBoxO As System.Drawing.Graphics
        CPBoxO = Form2.AutoGraphics(Form2.Picture1)
        For RedX = 0 To HigikoN
            Red2 = hiGrN(0, RedX)
            ' A record matches Text2 by either its unpadded number or its six-digit zero-padded
            ' number.
            If KaiColor >= 3 And Form2.Text2.Text <> Left(CStr(KaiFedNo(Red2)), Len(Form2.Text2.Text)) And Form2.Text2.Text <> Left(Format(KaiFedNo(Red2), "000000"), Len(Form2.Text2.Text)) Then
                G_Color = System.Drawing.ColorTranslator.FromOle(QBColor(8))
            Else : G_Color = System.Drawing.ColorTranslator.FromOle(QBColor(0))
            End If


            ' Cf3 holds the previous label, so consecutive entries with the same text are labelled
            ' once. It starts empty.
            If Cf3 = 地中追加.開閉器No(Red2) Then Continue For
            Cf3 = 地中追加.開閉器No(Red2)
            ' A label longer than 4 characters whose second-last character is "-" loses its last
            ' two characters. Example: "A123-1" and "A123-2" both become "A123", and only the
            ' first is drawn.
            If Len(Cf3) > 4 AndAlso Mid(Cf3, Len(Cf3) - 1, 1) = "-" Then
                If Cf4 = Mid(Cf3, 1, Len(Cf3) - 2) Then
                    Continue For
                Else
                    Cf4 = Mid(Cf3, 1, Len(Cf3) - 2) : Cf3 = Cf4
                End If
            End If

            ' Cf1 moves the text left by 3 pixels per encoded byte plus 4, so it ends beside a
            ' circle nudged left. Cf2 moves it up 20 or down 10. Example: "A123" is 4 bytes,
            ' giving Cf1 = 16.
            Select Case hiGrN(1, RedX)
                Case 0
                    Cf1 = 0 : Cf2 = 0
                Case 1
                    Cf1 = System.Text.Encoding.Default.GetByteCount(Cf3) * 3 + 4 : Cf2 = 0
                Case 2
                    Cf1 = 0 : Cf2 = -20
                Case 3
                    Cf1 = 0 : Cf2 = 10
                Case 4
                    Cf1 = System.Text.Encoding.Default.GetByteCount(Cf3) * 3 + 4 : Cf2 = -20
                Case 5
                    Cf1 = System.Text.Encoding.Default.GetByteCount(Cf3) * 3 + 4 : Cf2 = 10
            End Select

            MySBrush = New System.Drawing.SolidBrush(G_Color)
            CPBoxO.DrawString(Cf3, MyFont, MySBrush, CSng(hiGrN(2, RedX) + 2 - Cf1), CSng(hiGrN(3, RedX) + 2 + Cf2))
            MySBrush.Dispose()
        Next RedX
        CPBoxO.Dispose()
        MyFont.Dispose()
        Form2.Cursor = System.Windows.Forms.Cursors.Default


        ' Picture1 is refreshed once, after all labels are drawn.
        Form2.Picture1.Refresh()

    End Sub


End Module
