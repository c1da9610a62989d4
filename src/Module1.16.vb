' Draws markers for three kinds of point items (WCP, Sisen/K_Sisen and Kei) onto Form2.Picture1,
' and turns their packed codes into text labels. DENPr, Sisen_Pr and KeiPr share the same flow.
' Each one exits early unless the map size and menu settings allow drawing, then keeps only items
' inside a window around the centre (XE, YN). It converts the item's world coordinates to pixels
' using the shared Xmin/YMax corner and the Xpc/Ypc scale, optionally shifts them through ZuXYZn,
' draws through PPr, KPr or inline GDI+ calls, and appends the item index and |correction index|
' to a growable *_Sh table. WCP_PR, Kei_PR and WCP_Exc decode the same WCPS/WCPL/WCPY/KeiS/KeiL
' fields into display strings or tab-separated records.
Partial Module Module1

    ''' <summary>
    ''' Draws one WCP marker centred on pixel (X, Y) and picks its size, fill and colour from the
    ''' packed code HSZ and item I's WCPL/WCPY fields. For example, HSZ=50 gives VW=0 (6 px circle),
    ''' HW=0 and PBKS=3, which fills the right half.
    ''' </summary>
    Public Sub PPr(ByVal GR As Graphics, ByVal X As Integer, ByVal Y As Integer, ByVal HSZ As Byte, ByVal I As Long)
        Dim VW, HW As Short
        Dim Pc As SolidBrush
        Dim C As Color
        Dim Dmy As Short
        Dim P As Pen
        Dim PBKS As Byte
        Dim T As Short
        Dim Shu As Short

        ' VW is the parity of HSZ and sets the circle size: 0 gives a 6 px circle and 1 gives 4
        ' px; the emphasis branch below sets -2 for 10 px. The X-3+VW origin with width 6-2*VW
        ' keeps every size centred on (X, Y).
        VW = HSZ Mod 2
        ' HSZ Mod 12 is 0..11, so HW ranges from -1 to 4; only 3 and 4 get their own colours
        ' below.
        HW = (HSZ Mod 12) \ 2 - 1

        ' Bits 5-7 of WCPL's low byte, minus one, give Shu in the range -1..6; only 0, 1 and 2
        ' affect the colour.
        Shu = (WCPL(I) Mod 256) \ 32 - 1

        ' HSZ\12-1 selects the fill pattern; any HSZ of 12 or less maps to 9, which is a full
        ' disc.
        If HSZ > 12 Then
            PBKS = HSZ \ 12 - 1
        Else
            PBKS = 9
        End If

        ' T is the last two decimal digits (0..99) of WCPY(2*I), which the colour bands below
        ' test.
        T = WCPY(I * 2) Mod 100

        ' The colour modes are tested in order, and the first one that applies wins, so the 本柱鉄筋別
        ' option overrides CP emphasis and the GR3D palettes.
        If Form2.本柱鉄筋別ToolStripMenuItem.Checked Then
            C = ColorTranslator.FromOle(QBColor(0))

            If HW = 3 Or HW = 4 Then ''柱
                C = ColorTranslator.FromOle(QBColor(0))
            ElseIf PBKS > 0 And PBKS < 5 Or PBKS = 8 Then  ''電柱 path=GRdta,file=COMM183K.HEL,line=5171
                If Shu = 0 Then  ''Ｗ  path=GRdta,file=COMM183K.HEL,line=5172
                    C = ColorTranslator.FromOle(QBColor(10))
                ElseIf Shu = 1 Then  ''Ｃ NK path=GRdta,file=COMM183K.HEL,line=5178
                    ' For Shu 1, T 16..59 is light green, T 6..15 is yellow, and everything else
                    ' (0..5 and 60..99) is light red.
                    If T < 60 And T > 15 Then  ''path=GRdta,file=COMM183K.HEL,line=5179
                        C = ColorTranslator.FromOle(QBColor(10))
                    ElseIf T < 60 And T > 5 Then  ''path=GRdta,file=COMM183K.HEL,line=5187
                        C = ColorTranslator.FromOle(QBColor(14))
                    Else
                        C = ColorTranslator.FromOle(QBColor(12))
                    End If ''path=GRdta,file=COMM183K.HEL,line=5200
                ElseIf Shu = 2 Then  ''Ｃ DP path=GRdta,file=COMM183K.HEL,line=5201
                    ' For Shu 2, T 16..59 is light green, T 0..15 or 95..99 is yellow, and 60..94
                    ' is light red; Shu values other than 0..2 leave the colour black.
                    If T < 60 And T > 15 Then  ''path=GRdta,file=COMM183K.HEL,line=5202
                        C = ColorTranslator.FromOle(QBColor(10))
                    ElseIf T <= 15 Or T > 94 Then  ''path=GRdta,file=COMM183K.HEL,line=5209
                        C = ColorTranslator.FromOle(QBColor(14))
                    Else
                        C = ColorTranslator.FromOle(QBColor(12))
                    End If ''path=GRdta,file=COMM183K.HEL,line=5217
                End If ''path=GRdta,file=COMM183K.HEL,line=5218
            End If ''path=GRdta,file=COMM183K.HEL,line=5220
        ElseIf Form2.管理対象CP強調ToolStripMenuItem.Checked And HW < 3 _
      And ((Shu = 1 And (T >= 70 Or T <= 4)) Or (Shu = 2 And (T >= 70 And T <= 93))) Then
            ' An emphasised marker is forced to a full fill (PBKS 14 falls in Case 9 To 14) and
            ' enlarged to a 10 px circle at X-5 by setting VW to -2.
            C = ColorTranslator.FromOle(QBColor(12))
            PBKS = 14
            VW = -2
        ElseIf GR3D <> 5 And GR3D <> 6 And GR3D <> 11 _
And GR3D <> 15 And GR3D <> 26 And GR3D <> 29 _
And GR3D <> 30 And GR3D <> 20 And GR3D <> 21 And GR3D <> 12 Then
            ' GR3D values outside the ten listed use this palette: green, light blue, light cyan
            ' or black. The listed values use the lighter palette in the Else branch below.
            If HW = 3 Then
                C = ColorTranslator.FromOle(QBColor(2))

            ElseIf HW = 4 Then
                C = ColorTranslator.FromOle(QBColor(9))

            ElseIf PBKS >= 5 And PBKS <= 7 Then
                C = ColorTranslator.FromOle(QBColor(11))
            Else
                C = ColorTranslator.FromOle(QBColor(0))

            End If
        Else
            ' Alternative palette for the listed GR3D values: the same HW/PBKS tests, mapped to
            ' light green, light cyan, light magenta and yellow.
            If HW = 3 Then  ''path=GRdta,file=COMM183K.HEL,line=5253
                C = ColorTranslator.FromOle(QBColor(10))
            ElseIf HW = 4 Then  ''path=GRdta,file=COMM183K.HEL,line=5257
                C = ColorTranslator.FromOle(QBColor(11))
            ElseIf PBKS >= 5 And PBKS <= 7 Then  ''path=GRdta,file=COMM183K.HEL,line=5261
                C = ColorTranslator.FromOle(QBColor(13))
            Else
                C = ColorTranslator.FromOle(QBColor(14))
            End If ''path=GRdta,file=COMM183K.HEL,line=5272
        End If ''path=GRdta,file=COMM183K.HEL,line=5274

        ' Dmy is never assigned, so the outline pen is 1 px wide; the brush in the same colour is
        ' used only for the fill below.
        Pc = New SolidBrush(C)
        P = New Pen(C, 1 + Dmy)
        GR.DrawEllipse(P, X - 3 + VW, Y - 3 + VW, 6 - (VW * 2), 6 - (VW * 2))

        ' GDI+ pie angles run clockwise from +x with y pointing down, so (180,180) fills the top
        ' half, (90,180) the left, (-90,180) the right, (0,180) the bottom and (0,360) the whole
        ' disc. PBKS 0, 15 and 17 and above get the outline only.
        Select Case PBKS
            Case 1
                GR.FillPie(Pc, X - 3 + VW, Y - 3 + VW, 6 - (VW * 2), 6 - (VW * 2), 180, 180)
            Case 2, 5
                GR.FillPie(Pc, X - 3 + VW, Y - 3 + VW, 6 - (VW * 2), 6 - (VW * 2), 90, 180)
            Case 3, 6, 16
                GR.FillPie(Pc, X - 3 + VW, Y - 3 + VW, 6 - (VW * 2), 6 - (VW * 2), -90, 180)
            Case 4, 7, 8
                GR.FillPie(Pc, X - 3 + VW, Y - 3 + VW, 6 - (VW * 2), 6 - (VW * 2), 0, 180)
            Case 9 To 14
                GR.FillPie(Pc, X - 3 + VW, Y - 3 + VW, 6 - (VW * 2), 6 - (VW * 2), 0, 360)
        End Select
    End Sub
    ''' <summary>
    ''' Draws every WCP item that passes the window, type and menu filters and lands on screen, and
    ''' records each drawn item in WCP_Sh.
    ''' </summary>
    Public Sub DENPr()
        ' The counters are reset before the early exits, so WCP_Sh reads as empty whenever nothing
        ' is drawn.
        WCP_ShN = -1
        WCP_ShRe = -1
        Dim Zu, N As Integer
        Dim X_Max, X_Min, Y_Max, Y_Min As Single
        Dim M As Integer
        Dim sX, sY As Integer

        Dim Zm As Single
        Dim Ym As Single
        Dim Ii As Integer

        If MapSiz < 7 Then Exit Sub  ''拡大表示マップサイズでのみ有効 path=GRdta,file=FDENORG.HEL,line=2112

        If Form2.本柱ToolStripMenuItem.Checked = False And Form2.支線柱ToolStripMenuItem.Checked = False Then Exit Sub
        Dim GR As Graphics = Form2.AutoGraphics(Form2.Picture1)

        ' The candidate window is the visible map plus 250 px on each side, converted to world
        ' units, with a further 0.02 slack, so items just off the edge are still tested.
        X_Max = XE + (MapSizX + 500) / 2 * Xpc + 0.02
        X_Min = XE - (MapSizX + 500) / 2 * Xpc - 0.02
        Y_Max = YN + (MapSizY + 500) / 2 * Ypc + 0.02
        Y_Min = YN - (MapSizY + 500) / 2 * Ypc - 0.02

        ' Xmin/YMax are the world coordinates of the map's top-left pixel; every screen conversion
        ' in this module subtracts from them.
        YMax = YN + MapSizY / 2 * Ypc  ''---MAP
        Xmin = XE - MapSizX / 2 * Xpc  ''---MAP

        ' A checked item converts to -1, so M is 1 (本柱 only), 2 (支線柱 only) or 3 (both); 0 cannot
        ' reach here because of the exit above.
        M = (Form2.本柱ToolStripMenuItem.Checked * -1) + (Form2.支線柱ToolStripMenuItem.Checked * -2)

        ' WCPDtN is the last valid index, not a count, so the loop is inclusive.
        For Zu = 0 To WCPDtN
            ' The +142/+42 offsets match the ones in the pixel conversion below. Items with WCPS
            ' 191..204, or with WCPL of 256 or more, are never drawn.
            If (WCPxy(2 * Zu) + 142 < X_Max) And (WCPxy(2 * Zu + 1) + 42 < Y_Max) And (WCPxy(2 * Zu) + 142 > X_Min) _
   And (WCPxy(2 * Zu + 1) + 42 > Y_Min) _
   And (WCPS(Zu) < 191 Or WCPS(Zu) > 204) And WCPL(Zu) < 256 Then
                If Form2.座標位置補正データToolStripMenuItem.Checked And MapSiz >= 6 Then
                    ' ZuXYZn's result shifts x, Ym shifts y, and Ii records which correction entry
                    ' applied. With correction off, all three stay 0 for the whole loop.
                    Zm = ZuXYZn(WCPxy(2 * Zu), WCPxy(2 * Zu + 1), Ym, Ii)

                    ' When M_Tho is set, items whose correction vector (XYZ pair at Ii) is shorter
                    ' than M_Tho*10 are skipped entirely and not recorded.
                    If M_Tho > 0 And Math.Pow(Math.Pow(XYZ(Ii * 2), 2) + Math.Pow(XYZ(Ii * 2 + 1), 2), 0.5) < M_Tho * 10 Then
                        Continue For
                    End If
                End If ''path=GRdta,file=COMM183K.HEL,line=2205
                ' For example, with Xmin=1000, Xpc=0.5, WCPxy=1100 and Zm=0: (1100+142-1000)/0.5 =
                ' 484 px. Y is flipped because screen rows grow downward.
                sX = ((WCPxy(2 * Zu) + Zm + 142 - Xmin) / Xpc)
                sY = ((YMax - WCPxy(1 + 2 * Zu) - Ym) - 42) / Ypc

                ' Only markers that fall inside the picture are drawn and recorded; the wider
                ' window above only pre-filters.
                If sX >= 0 And sY >= 0 And sX <= MapSizX And sY <= MapSizY Then
                    ' The M=1 branch draws only even WCPS (VW=0) and M=2 only odd WCPS, matching
                    ' the size bit PPr reads.
                    If M = 3 Then
                        PPr(GR, sX, sY, WCPS(Zu), Zu)
                        WCP_ShN += 1
                        ' The table grows 1000 entries at a time along its second subscript,
                        ' because ReDim Preserve can only resize the last dimension. The first
                        ' append moves WCP_ShRe from -1 to 999.
                        If WCP_ShN > WCP_ShRe Then
                            WCP_ShRe += 1000
                            ReDim Preserve WCP_Sh(1, WCP_ShRe)
                        End If
                        ' Row 1 holds the item index and row 0 holds the absolute correction
                        ' index, so a table position maps back to both.
                        WCP_Sh(1, WCP_ShN) = Zu
                        WCP_Sh(0, WCP_ShN) = Math.Abs(Ii)
                    ElseIf M = 1 And WCPS(Zu) Mod 2 = 0 Then
                        PPr(GR, sX, sY, WCPS(Zu), Zu)
                        WCP_ShN += 1
                        If WCP_ShN > WCP_ShRe Then
                            WCP_ShRe += 1000
                            ReDim Preserve WCP_Sh(1, WCP_ShRe)
                        End If
                        WCP_Sh(1, WCP_ShN) = Zu
                        WCP_Sh(0, WCP_ShN) = Math.Abs(Ii)
                    ElseIf M = 2 And WCPS(Zu) Mod 2 = 1 Then
                        PPr(GR, sX, sY, WCPS(Zu), Zu)
                        WCP_ShN += 1
                        If WCP_ShN > WCP_ShRe Then
                            WCP_ShRe += 1000
                            ReDim Preserve WCP_Sh(1, WCP_ShRe)
                        End If
                        WCP_Sh(1, WCP_ShN) = Zu
                        WCP_Sh(0, WCP_ShN) = Math.Abs(Ii)
                    End If ''path=GRdta,file=COMM183K.HEL,line=5334
                End If ''path=GRdta,file=COMM183K.HEL,line=5336
            End If ''path=GRdta,file=COMM183K.HEL,line=5337
        Next
        ' The Graphics comes from AutoGraphics for this call only and is released here.
        GR.Dispose()
    End Sub
    ''' <summary>
    ''' Draws Sisen items as direction symbols and K_Sisen items as dashed or dotted links between
    ''' two points, recording both in Sis_Sh and K_Sis_Sh.
    ''' </summary>
    Public Sub Sisen_Pr()
        If Form2.支線支柱ToolStripMenuItem.Checked = False Then Exit Sub
        If MapSiz < 9 Then Exit Sub  ''拡大表示マップサイズでのみ有効 path=GRdta,file=FDENORG.HEL,line=2457

        Dim Zu, N As Integer
        Dim X_Max, X_Min, Y_Max, Y_Min As Single
        Dim M As Integer
        Dim sX1, sY1, SX2, SY2 As Integer

        Dim Hx(1) As Single
        Dim HY(1) As Single
        Dim Ii As Integer
        Dim S As Single
        Dim Lk(1) As Integer
        ' Symbol scale follows Sizu: 1.5 above 13, 0.7 below 10, otherwise 1.
        If Sizu > 13 Then
            S = 1.5
        ElseIf Sizu < 10 Then
            S = 0.7
        Else
            S = 1
        End If
        Dim p(3) As Point
        Dim P0 As Pen
        Dim brush As Drawing.Brush
        Dim GR As Graphics = Form2.AutoGraphics(Form2.Picture1)


        X_Max = XE + (MapSizX + 500) / 2 * Xpc + 0.02
        X_Min = XE - (MapSizX + 500) / 2 * Xpc - 0.02
        Y_Max = YN + (MapSizY + 500) / 2 * Ypc + 0.02
        Y_Min = YN - (MapSizY + 500) / 2 * Ypc - 0.02

        YMax = YN + MapSizY / 2 * Ypc  ''---MAP
        Xmin = XE - MapSizX / 2 * Xpc  ''---MAP

        M = (Form2.本柱ToolStripMenuItem.Checked * -1) + (Form2.支線柱ToolStripMenuItem.Checked * -2)
        ' Unlike DENPr, these counters are reset only after the early exits, so an exit leaves the
        ' previous tables untouched.
        Sis_ShN = -1
        Sis_ShRe = -1
        K_Sis_ShN = -1
        K_Sis_ShRe = -1

        For Zu = 0 To SisenN
            If ((SisenXY(2 * Zu) + 142 < X_Max) And (SisenXY(2 * Zu + 1) + 42 < Y_Max) And (SisenXY(2 * Zu) + 142 > X_Min) _
 And (SisenXY(2 * Zu + 1) + 42 > Y_Min)) Then

                If Form2.座標位置補正データToolStripMenuItem.Checked And MapSiz >= 6 Then
                    Hx(1) = ZuXYZn(SisenXY(2 * Zu), SisenXY(2 * Zu + 1), HY(1), Lk(1))
                End If

                ' Lk(1), Hx(1) and HY(1) keep their last values between iterations; with
                ' correction off they stay 0.
                sX1 = ((SisenXY(2 * Zu) + Hx(1) + 142 - Xmin) / Xpc)
                sY1 = ((YMax - SisenXY(2 * Zu + 1) - HY(1)) - 42) / Ypc
                ' SisenT packs the kind in SisenT\32 and the direction in SisenT Mod 32. Kinds
                ' above 4 draw in light red, the rest in black, all 2 px wide.
                If (SisenT(Zu) \ 32) > 4 Then
                    P0 = New Pen(ColorTranslator.FromOle(QBColor(12)), 2)
                    brush = New SolidBrush(ColorTranslator.FromOle(QBColor(12)))
                Else
                    P0 = New Pen(ColorTranslator.FromOle(QBColor(0)), 2)
                    brush = New SolidBrush(ColorTranslator.FromOle(QBColor(0)))
                End If
                If sX1 >= 0 And sY1 >= 0 And sX1 <= MapSizX And sY1 <= MapSizY Then
                    ' There are 32 directions in 11.25° steps. p(0) sits 3 px from the centre and
                    ' p(2) 12*S out; sine is subtracted because screen y runs down.
                    p(0).X = sX1 + 3 * Math.Cos(Math.PI / 16 * (SisenT(Zu) Mod 32))
                    p(2).X = sX1 + 12 * S * Math.Cos(Math.PI / 16 * (SisenT(Zu) Mod 32))
                    p(0).Y = sY1 - 3 * Math.Sin(Math.PI / 16 * (SisenT(Zu) Mod 32))
                    p(2).Y = sY1 - 12 * S * Math.Sin(Math.PI / 16 * (SisenT(Zu) Mod 32))

                    ' Kinds above 0 put p(1)/p(3) 5*S to either side of p(2), making a crossbar at
                    ' the tip. Kind 0 puts them 6*S from the centre, forming arrowhead barbs. For
                    ' example, with direction 8 and S=1, p(2) is 12 px straight up and p(1)/p(3)
                    ' are 5 px right and left of it.
                    If SisenT(Zu) \ 32 > 0 Then
                        p(1).X = sX1 + 12 * S * Math.Cos(Math.PI / 16 * (SisenT(Zu) Mod 32)) + 5 * S * Math.Sin(Math.PI / 16 * (SisenT(Zu) Mod 32))
                        p(1).Y = sY1 + 5 * S * Math.Cos(Math.PI / 16 * (SisenT(Zu) Mod 32)) - 12 * S * Math.Sin(Math.PI / 16 * (SisenT(Zu) Mod 32))
                        p(3).X = sX1 + 12 * S * Math.Cos(Math.PI / 16 * (SisenT(Zu) Mod 32)) - 5 * S * Math.Sin(Math.PI / 16 * (SisenT(Zu) Mod 32))
                        p(3).Y = sY1 - 5 * S * Math.Cos(Math.PI / 16 * (SisenT(Zu) Mod 32)) - 12 * S * Math.Sin(Math.PI / 16 * (SisenT(Zu) Mod 32))
                    Else
                        p(1).X = sX1 + 6 * S * Math.Cos(Math.PI / 16 * (SisenT(Zu) Mod 32)) + 5 * S * Math.Sin(Math.PI / 16 * (SisenT(Zu) Mod 32))
                        p(1).Y = sY1 + 5 * S * Math.Cos(Math.PI / 16 * (SisenT(Zu) Mod 32)) - 6 * S * Math.Sin(Math.PI / 16 * (SisenT(Zu) Mod 32))
                        p(3).X = sX1 + 6 * S * Math.Cos(Math.PI / 16 * (SisenT(Zu) Mod 32)) - 5 * S * Math.Sin(Math.PI / 16 * (SisenT(Zu) Mod 32))
                        p(3).Y = sY1 - 5 * S * Math.Cos(Math.PI / 16 * (SisenT(Zu) Mod 32)) - 6 * S * Math.Sin(Math.PI / 16 * (SisenT(Zu) Mod 32))
                    End If

                    ' Kind 0 draws an arrow, kind 2 a T (shaft plus crossbar), and kind 1 or above
                    ' 2 a filled wedge widening from p(0) to the crossbar.
                    If SisenT(Zu) \ 32 = 0 Then
                        GR.DrawLine(P0, p(0).X, p(0).Y, p(2).X, p(2).Y)
                        GR.DrawLine(P0, p(2).X, p(2).Y, p(1).X, p(1).Y)
                        GR.DrawLine(P0, p(2).X, p(2).Y, p(3).X, p(3).Y)
                    ElseIf SisenT(Zu) \ 32 = 1 Or SisenT(Zu) \ 32 > 2 Then
                        GR.FillPolygon(brush, p)
                    ElseIf SisenT(Zu) \ 32 = 2 Then
                        GR.DrawLine(P0, p(0).X, p(0).Y, p(2).X, p(2).Y)
                        GR.DrawLine(P0, p(3).X, p(3).Y, p(1).X, p(1).Y)
                    End If
                End If
                ' Every item inside the window is recorded, even when its pixel position falls
                ' outside the picture and nothing is drawn.
                Sis_ShN += 1
                If Sis_ShN > Sis_ShRe Then
                    Sis_ShRe += 1000
                    ReDim Preserve Sis_Sh(1, Sis_ShRe)
                End If
                Sis_Sh(1, Sis_ShN) = Zu
                Sis_Sh(0, Sis_ShN) = Math.Abs(Lk(1))
            End If
        Next
        ' A single 1 px black pen serves all links; only its dash style changes per item.
        P0 = New Pen(ColorTranslator.FromOle(QBColor(0)), 1)
        P0.DashStyle = Drawing2D.DashStyle.Dash
        For Zu = 0 To K_SisenN
            ' Four values per link give two endpoints (x1,y1,x2,y2). Only the first endpoint is
            ' tested against the window, so a link may run off screen and be clipped.
            If ((K_SisenXY(4 * Zu) + 142 < X_Max) And (K_SisenXY(1 + 4 * Zu) + 42 < Y_Max) And (K_SisenXY(4 * Zu) + 142 > X_Min) _
 And (K_SisenXY(1 + 4 * Zu) + 42 > Y_Min)) Then
                If Form2.座標位置補正データToolStripMenuItem.Checked And MapSiz >= 6 Then
                    ' Each endpoint gets its own correction: index 0 for the first and index 1 for
                    ' the second.
                    Hx(0) = ZuXYZn(K_SisenXY(4 * Zu), K_SisenXY(4 * Zu + 1), HY(0), Lk(0))
                    Hx(1) = ZuXYZn(K_SisenXY(4 * Zu + 2), K_SisenXY(4 * Zu + 3), HY(1), Lk(1))
                End If

                sX1 = ((K_SisenXY(4 * Zu) + Hx(0) + 142 - Xmin) / Xpc)
                sY1 = ((YMax - K_SisenXY(4 * Zu + 1) - HY(0)) - 42) / Ypc
                SX2 = ((K_SisenXY(4 * Zu + 2) + Hx(1) + 142 - Xmin) / Xpc)
                SY2 = ((YMax - K_SisenXY(4 * Zu + 3) - HY(1)) - 42) / Ypc
                ' Type 0 is dashed, and any other type is dotted.
                If K_SisenT(Zu) = 0 Then
                    P0.DashStyle = Drawing2D.DashStyle.Dash
                Else
                    P0.DashStyle = Drawing2D.DashStyle.Dot
                End If

                ' Only types 0 and 1 are drawn, but every windowed link is still recorded below.
                If K_SisenT(Zu) <= 1 Then
                    GR.DrawLine(P0, SX2, SY2, sX1, sY1)
                End If
                K_Sis_ShN += 1
                If K_Sis_ShN > K_Sis_ShRe Then
                    K_Sis_ShRe += 1000
                    ReDim Preserve K_Sis_Sh(2, K_Sis_ShRe)
                End If
                ' Row 2 holds the link index; rows 0 and 1 hold the absolute correction indices of
                ' the first and second endpoints.
                K_Sis_Sh(2, K_Sis_ShN) = Zu
                K_Sis_Sh(0, K_Sis_ShN) = Math.Abs(Lk(0))
                K_Sis_Sh(1, K_Sis_ShN) = Math.Abs(Lk(1))
            End If
        Next
        GR.Dispose()
    End Sub
    ''' <summary>
    ''' Draws a 10 px circle centred on (X, Y) in a colour chosen by L: 1 green, 2 light cyan, 3
    ''' light magenta, 4 light red, anything else black.
    ''' </summary>
    Public Sub KPr(ByVal GR As Graphics, ByVal X As Integer, ByVal Y As Integer, ByVal HSZ As Byte, ByVal L As Byte)
        Dim VW As Byte
        Dim C As Color
        Dim Dmy As Byte

        VW = HSZ Mod 16

        If L = 1 Then
            C = ColorTranslator.FromOle(QBColor(2))
        ElseIf L = 2 Then
            C = ColorTranslator.FromOle(QBColor(11))
        ElseIf L = 3 Then
            C = ColorTranslator.FromOle(QBColor(13))

        ElseIf L = 4 Then
            C = ColorTranslator.FromOle(QBColor(12))
        Else
            C = ColorTranslator.FromOle(QBColor(0))
        End If
        Dim P As Pen = New Pen(C, 1)
        GR.DrawEllipse(P, X - 5 + Dmy, Y - 5 + Dmy, 10, 10)
    End Sub
    ''' <summary>
    ''' Draws every Kei item inside the window with KPr and records each one in Kei_Sh.
    ''' </summary>
    Public Sub KeiPr()
        Dim Zu As Integer
        Dim X_Max, X_Min, Y_Max, Y_Min As Single
        Dim sX, sY As Short
        Dim Hx As Single
        Dim Hy As Single
        Dim Ii As Integer

        ' Reset before the exits, so Kei_Sh is empty whenever this routine draws nothing.
        Kei_ShN = -1
        Kei_ShRe = -1

        If MapSiz < 7 Then Exit Sub  ''拡大表示マップサイズでのみ有効 path=GRdta,file=FDENORG.HEL,line=2112

        If Form2.継柱ToolStripMenuItem.Checked = False Then Exit Sub  ''表示継柱

        Dim GR As Graphics = Form2.AutoGraphics(Form2.Picture1)


        ' The window margin here is only 100 px on each side, with no extra slack.
        X_Max = XE + (MapSizX + 200) / 2 * Xpc
        X_Min = XE - (MapSizX + 200) / 2 * Xpc
        Y_Max = YN + (MapSizY + 200) / 2 * Ypc
        Y_Min = YN - (MapSizY + 200) / 2 * Ypc

        YMax = YN + MapSizY / 2 * Ypc  ''---MAP
        Xmin = XE - MapSizX / 2 * Xpc  ''---MAP

        For Zu = 0 To KeiDtN
            If Keixy(2 * Zu) + 142 < X_Max And Keixy(1 + 2 * Zu) + 42 < Y_Max And Keixy(2 * Zu) + 142 > X_Min _
   And Keixy(1 + 2 * Zu) + 42 > Y_Min Then

                If Form2.座標位置補正データToolStripMenuItem.Checked And MapSiz >= 6 Then
                    Hx = ZuXYZn(Keixy(2 * Zu), Keixy(2 * Zu + 1), Hy, Ii)
                End If

                ' There is no on-screen check, so every windowed item is drawn (GDI+ clips it) and
                ' recorded.
                sX = ((Keixy(2 * Zu) + Hx + 142 - Xmin) / Xpc)
                sY = ((YMax - Keixy(1 + 2 * Zu) - Hy) - 42) / Ypc
                ' KeiL doubles as the colour code, so size codes 1..4 select the colours and all
                ' other KeiL values draw black.
                KPr(GR, sX, sY, KeiS(Zu), KeiL(Zu))
                Kei_ShN += 1
                If Kei_ShN > Kei_ShRe Then
                    Kei_ShRe += 1000
                    ReDim Preserve Kei_Sh(1, Kei_ShRe)
                End If
                Kei_Sh(1, Kei_ShN) = Zu
                Kei_Sh(0, Kei_ShN) = Math.Abs(Ii)
            End If
        Next

        GR.Dispose()
    End Sub
    ''' <summary>
    ''' Builds a short label for WCP item I: type letter, WCPL length digits with "m", an optional
    ''' HC/NC/DP code, an optional NTT/他社 suffix, then two two-digit fields. For example, WCPS=50,
    ''' WCPL=76, WCPY=(1985, 0) gives "B12mNC 85/--".
    ''' </summary>
    Public Function WCP_PR(ByVal I As Long) As String
        Dim sDai As String
        Dim S As Long

        Dim VW As Byte = WCPS(I) Mod 2
        Dim HW As Short = (WCPS(I) Mod 12) \ 2 - 1
        Dim Dai As Byte
        ' WCPS below 12 maps to 15, which falls through to "?"; otherwise WCPS\12-1 selects the
        ' letter, with 16 for WCPS 204..215.
        If WCPS(I) < 12 Then
            Dai = 15
        Else
            Dai = WCPS(I) \ 12 - 1 ''返し数値　１０Ｗ３０をＤ２　０始まりの数値戻し
        End If
        Select Case Dai
            Case 0
                sDai = "W"
            Case 1
                sDai = "O"
            Case 2
                sDai = "A"
            Case 3
                sDai = "B"
            Case 4
                sDai = "C"
            Case 5
                sDai = "L"
            Case 6
                sDai = "M"
            Case 7
                sDai = "N"
            Case 8
                sDai = "D"
            Case 9
                sDai = "他CP"
            Case 10
                sDai = "複合"
            Case 11
                sDai = "パンザ" ''56-11　パンザCP　トリプル
            Case 12
                sDai = "注入丸太"
            Case 13
                sDai = "鉄柱"
            Case 14
                sDai = "鉄塔"
            Case 16
                sDai = "S"
            Case Else
                sDai = "?"
        End Select
        ' The low 5 bits of WCPL give 0..31.
        S = WCPL(I) Mod 32
        sDai = sDai & S & "m"

        ' The same bit field as Shu in PPr; values other than 0..2 add nothing.
        Select Case (WCPL(I) Mod 256) \ 32 - 1 ''電柱番号
            Case 0
                sDai = sDai & "HC"
            Case 1
                sDai = sDai & "NC"
            Case 2
                sDai = sDai & "DP"
        End Select

        If HW = 3 Then
            sDai = sDai & "NTT"
        ElseIf HW = 4 Then
            sDai = sDai & "他社"
        End If
        ' Values of 1 or less print as "--"; larger values print their last two digits with a
        ' leading zero, so 1905 becomes "05".
        If WCPY(I * 2) > 1 Then
            sDai = sDai & " " & Format(WCPY(I * 2) Mod 100, "00") & "/"
        Else
            sDai = sDai & " --" & "/"
        End If
        If WCPY(1 + 2 * I) > 1 Then
            sDai = sDai & Format(WCPY(1 + 2 * I) Mod 100, "00")
        Else
            sDai = sDai & "--"
        End If
        Return sDai
    End Function
    Public Function Kei_PR(ByVal I As Long) As String
        Dim S, S1 As Byte
        Dim TUT As String = ""

        S = KeiS(I) Mod 32
        Select Case KeiS(I) \ 32
            Case 1
                TUT = "人形"
            Case 2
                TUT = "根元"
            Case 3
                TUT = "頭部"
            Case 4
                TUT = "鳥居"
        End Select
        Kei_PR = TUT & "継柱"
        TUT = ""
        Select Case S
            Case 0
                TUT = "木柱"
            Case 1
                TUT = "鋼管"
            Case 2
                TUT = "注入丸太"
            Case 3
                TUT = "アーム"
            Case 4
                TUT = "腕木"
            Case 5
                TUT = "FRP"
            Case 6
                TUT = "他金物"
        End Select
        Kei_PR = Kei_PR & TUT
        TUT = ""
        S1 = KeiL(I)
        Select Case S1
            Case 0
                TUT = ""
            Case 1
                TUT = "小"
            Case 2
                TUT = "大"
            Case 3
                TUT = "特小"
            Case 4
                TUT = "特大"
            ' Codes 6..15 print as plain numbers, and codes 5, 16..41 and above 80 add nothing.
            Case 6 To 15
                TUT = CStr(S1)
            ' Codes 42..80 become one decimal place: 45 gives 4-3=1 and 5, so "1.5"; 80 gives
            ' "5.0".
            Case 42 To 80
                TUT = CStr(S1 \ 10 - 3) & "." & S1 Mod 10
        End Select
        Kei_PR = Kei_PR & TUT
    End Function
    ''========================= データファイル用
    Public Function WCP_Exc(ByVal I As Integer) As String
        Dim S As Long

        Dim VW As Byte = WCPS(I) Mod 2
        Dim HW As Short = (WCPS(I) Mod 12) \ 2 - 1
        Dim Dai As Byte
        Dim sK As String = ""
        Dim sDai As String
        If WCPS(I) < 12 Then
            Dai = 15
        Else
            Dai = WCPS(I) \ 12 - 1
        End If
        ' The parity of WCPS decides the first field, the same bit PPr uses for marker size.
        If VW = 0 Then
            sK = "本"
        Else
            sK = "支"
        End If
        Select Case Dai
            Case 0
                sDai = "W"
            Case 1
                sDai = "O"
            Case 2
                sDai = "A"
            Case 3
                sDai = "B"
            Case 4
                sDai = "C"
            Case 5
                sDai = "L"
            Case 6
                sDai = "M"
            Case 7
                sDai = "N"
            Case 8
                sDai = "D"
            Case 9
                sDai = "他CP"
            Case 10
                sDai = "複合"
            Case 11
                sDai = "パンザ" ''56-11　パンザCP　トリプル
            Case 12
                sDai = "注入丸太"
            Case 13
                sDai = "鉄柱"
            Case 14
                sDai = "鉄塔"
            Case 16
                sDai = "S"
            Case Else
                sDai = "?"
        End Select
        S = WCPL(I) Mod 32
        sDai = sDai & "-" & S
        sK = sK + vbTab & sDai
        sDai = ""
        ' HW -1 (WCPS Mod 12 of 0 or 1) leaves this field empty, but its tab is still written.
        Select Case HW
            Case 0
                sDai = "配電"
            Case 1
                sDai = "送電"
            Case 2
                sDai = "当社他"
            Case 3
                sDai = "NTT"
            Case 4
                sDai = "他社他"
        End Select
        sK = sK + vbTab & sDai
        sDai = ""
        ' Codes -1 and 3 print "--", 4..6 leave the field empty, and 1 prints NK here rather than
        ' NC as in WCP_PR.
        Select Case (WCPL(I) Mod 256) \ 32 - 1 ''電柱番号N0 0始まり
            Case 0
                sDai = "HC"
            Case 1
                sDai = "NK"
            Case 2
                sDai = "DP"
            Case -1, 3
                sDai = "--"
        End Select
        sK = sK + vbTab & sDai
        If WCPY(I * 2) > 1 Then
            sDai = Format(WCPY(I * 2) Mod 100, "00")
            sK = sK + vbTab & sDai
        Else
            sK += vbTab & "--"
        End If

        If WCPY(I * 2 + 1) > 1 Then
            sDai = Format(WCPY(I * 2 + 1) Mod 100, "00")
            sK = sK + vbTab & sDai
        Else
            sK += vbTab & "--"
        End If
        ' Every branch appends a tab before its field, so a record always has six columns even
        ' when some are empty.
        Return sK
    End Function
End Module
