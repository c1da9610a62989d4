' Fetches and shows the map background for the current centre and zoom, and draws a coloured
' track, a searched point and a second marker point over it on Form2's map. Hyouji runs first: it
' picks a new centre (MxE, MyN), loads the background, and sets the shared centre XE/YN, the
' degrees-per-pixel scale Xpc/Ypc and the D_Gps offset. Kml_Pr, DNoPoint and JyuPoint then turn
' map coordinates into pixels using that state, and each one refreshes Xmin/YMax, the top-left
' corner of the view. JyuPoint stores its pixel in xPo/yPo, which Hyouji reads back as the new
' centre when DNoJp is 0.
Option Strict Off
Option Explicit On
Imports System
Imports System.IO.Path
Imports Microsoft
Imports System.Drawing.Bitmap


Partial Module Module1

    ''' <summary>
    ''' Draws the Kml_XY track as line segments on Picture1's graphics, one segment from each
    ''' visible point to the next entry. Each segment ends in a small black square.
    ''' </summary>
    Public Sub Kml_Pr()
        Dim i As Integer, n As Integer
        Dim xx As Single, xy As Single, yx As Single, yy As Single
        Dim xl As Short, yl As Short, i2 As Integer
        Dim zx As Integer, zy As Integer, zx1 As Integer, zy1 As Integer
        Dim gskei As Drawing.Graphics, Pn As Drawing.Pen
        ' With no track points, nothing is drawn and the cursor is not changed.
        If Kml_N <= 0 Then Exit Sub

        Dim rect As New Rectangle
        gskei = Form2.AutoGraphics(Form2.Picture1)
        Dim blushg2 As New SolidBrush(ColorTranslator.FromOle(QBColor(0)))
        Form2.Cursor = Cursors.WaitCursor
        ' These are the view's edges in map degrees, widened by 0.009 in x and 0.007 in y. Points
        ' just off the screen still start a segment, so the line reaches the border.
        xx = XE + MapSizX / 2 * Xpc + 0.009
        yy = XE - MapSizX / 2 * Xpc - 0.009
        xy = YN + MapSizY / 2 * Ypc + 0.007
        yx = YN - MapSizY / 2 * Ypc - 0.007
        ' Xmin/YMax is the top-left corner of the view. For example, XE=139.5, MapSizX=800 and
        ' Xpc=0.0001 give Xmin=139.46, so a point at x=139.47 lands at pixel zx=100.
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc
        ' Lines are 2 px wide when the zoom MapSiz is above 7 and 1 px otherwise.
        If MapSiz > 7 Then
            xl = 2 : yl = 2
        Else
            xl = 1 : yl = 1
        End If
        LoWN = -1
        For n = 0 To Kml_N - 1
            ' Each point is shifted by +142/+42 and then corrected by the D_Gps offset that Hyouji
            ' computed. Only the start of a segment is tested against the view, so its end may lie
            ' off screen.
            If Kml_XY(n).x + 142 - D_Gps(0) < xx And Kml_XY(n).y + 42 - D_Gps(1) < xy And Kml_XY(n).x + 142 - D_Gps(0) > yy And Kml_XY(n).y + 42 - D_Gps(1) > yx Then
                zx = (Kml_XY(n).x + 142 - D_Gps(0) - Xmin) / Xpc
                zy = (YMax - (Kml_XY(n).y + 42 - D_Gps(1))) / Ypc
                ' The end comes from entry n+1, so the loop reads Kml_XY up to index Kml_N.
                zx1 = (Kml_XY(n + 1).x + 142 - D_Gps(0) - Xmin) / Xpc
                zy1 = (YMax - (Kml_XY(n + 1).y + 42 - D_Gps(1))) / Ypc

                ' The segment is green (QBColor 10) when its timestamp is set and S is 0, and red
                ' (QBColor 12) otherwise. Year(T) is 1 for the default Date, so Year > 1 means T
                ' holds a real date.
                If Year(Kml_XY(n).T) > 1 And Kml_XY(n).S = 0 Then
                    i2 = QBColor(10)
                Else
                    i2 = QBColor(12)
                End If
                ' A segment whose end projects exactly to pixel (0,0) is not drawn.
                If zx1 <> 0 Or zy1 <> 0 Then
                    Pn = New Pen(ColorTranslator.FromOle(i2), xl)
                    gskei.DrawLine(Pn, zx, zy, zx1, zy1)
                    ' The 2×2 black square starts one pixel up and left of the segment end, so it
                    ' sits centred on the joint.
                    rect.X = zx1 - 1
                    rect.Y = zy1 - 1
                    rect.Width = 2
                    rect.Height = 2
                    gskei.FillRectangle(blushg2, rect)

                End If
            End If

        Next n
        ' Refreshing Panel1 after disposing the graphics shows the finished track; the cursor then
        ' goes back to default.
        gskei.Dispose()
        Form2.Panel1.Refresh()
        Form2.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Marks the point whose code is typed into the two Text1 boxes. When the ring option is on, it
    ''' shows distance rings around the point; otherwise it draws a red crosshair.
    ''' </summary>
    Public Sub DNoPoint()
        Dim w As Single
        Dim i As Single, d As Single,
        w1 As Single, w2 As Single, w3 As Single, w4 As Single
        Dim zx As Single, zy As Single
        Dim sx1 As Short
        Dim gskei As Drawing.Graphics
        Dim g As String
        Dim xd As Single, yd As Single
        Dim sa2 As Long
        gskei = Form2.AutoGraphics(Form2.Picture1)
        ' A point is looked up only when both boxes hold exactly six characters. In that case
        ' Command2 is enabled even if the point turns out to be off screen.
        If Len(Form2.Text1(0).Text) = 6 And Len(Form2.Text1(1).Text) = 6 Then

            Form2.Command2.Enabled = True
            ' The visibility test allows 100 pixels beyond each edge, plus 0.02 degrees.
            d = XE + (MapSizX + 200) / 2 * Xpc + 0.02
            w = XE - (MapSizX + 200) / 2 * Xpc - 0.02
            w3 = YN + (MapSizY + 200) / 2 * Ypc + 0.02
            w4 = YN - (MapSizY + 200) / 2 * Ypc - 0.02
            YMax = YN + MapSizY / 2 * Ypc
            Xmin = XE - MapSizX / 2 * Xpc
            sx1 = 1

            ' Fnx and Fny receive the same space-prefixed 12-character string and return its x and
            ' y.
            g = " " + Form2.Text1(0).Text + Form2.Text1(1).Text
            w1 = Fnx(g)
            g = " " + Form2.Text1(0).Text + Form2.Text1(1).Text
            w2 = Fny(g)
            ' When the correction menu is checked, ZuXYZn_N receives the coordinates shifted by
            ' -142/-42. Its return value is added to x, and the yd argument is added to y.
            If Form2.座標位置補正データToolStripMenuItem.Checked = True Then
                xd = 座標補正.ZuXYZn_N(w1 - 142, w2 - 42, yd, sa2)
                w1 = w1 + xd
                w2 = w2 + yd
            End If

            If w1 < d And w2 < w3 And w1 > w And w2 > w4 Then

                zx = (w1 - Xmin) / Xpc
                zy = (YMax - w2) / Ypc
                ' The rings appear only at zoom Sizu 7 or higher; at lower zooms the crosshair is
                ' drawn instead.
                If Form2.共同接地管理円.Checked = True And Sizu >= 7 Then
                    ' This is kilometres per degree of longitude at the map centre's latitude MyN.
                    ' At 35° it gives 111.11×0.819 ≈ 91.0.
                    i = 111.11 * Math.Cos((MyN) * 3.1415929794311523 / 180)

                    Form2.Shape1(0).Visible = True
                    Form2.Shape1(1).Visible = True
                    Form2.Shape1(3).Visible = True

                    Form2.Shape1(2).Visible = True

                    Form2.Label14(0).Visible = True
                    Form2.Label14(1).Visible = True
                    Form2.Label14(2).Visible = True

                    ' The diameters are 0.4, 0.6 and 1.0 km, converted to degrees and then to
                    ' pixels. With i=91.0 and Xpc=0.0001, a 0.4 km ring is about 0.4/0.0001/91.0 ≈
                    ' 44 px wide.
                    Form2.Shape1(0).Width = 0.4 / Xpc / i
                    Form2.Shape1(0).Height = 0.4 / Ypc / 111
                    Form2.Shape1(1).Width = 0.6 / Xpc / i
                    Form2.Shape1(1).Height = 0.6 / Ypc / 111
                    Form2.Shape1(2).Width = 1.0 / Xpc / i
                    Form2.Shape1(2).Height = 1.0 / Ypc / 111


                    ' Each shape is centred on (zx, zy). Shape1(3) is centred too, but this code
                    ' leaves its size unchanged.
                    Form2.Shape1(2).Left = zx - Form2.Shape1(2).Width / 2
                    Form2.Shape1(2).Top = zy - Form2.Shape1(2).Height / 2
                    Form2.Shape1(0).Left = zx - Form2.Shape1(0).Width / 2
                    Form2.Shape1(0).Top = zy - Form2.Shape1(0).Height / 2
                    Form2.Shape1(1).Left = zx - Form2.Shape1(1).Width / 2
                    Form2.Shape1(1).Top = zy - Form2.Shape1(1).Height / 2
                    Form2.Shape1(3).Left = zx - Form2.Shape1(3).Width / 2
                    Form2.Shape1(3).Top = zy - Form2.Shape1(3).Height / 2

                    ' Each label sits 10 px left of its ring's horizontal centre and 5 px above
                    ' the ring's top.
                    Form2.Label14(0).Left = Form2.Shape1(0).Left + Form2.Shape1(0).Width / 2 - 10
                    Form2.Label14(0).Top = Form2.Shape1(0).Top - 5
                    Form2.Label14(1).Left = Form2.Shape1(1).Left + Form2.Shape1(1).Width / 2 - 10
                    Form2.Label14(1).Top = Form2.Shape1(1).Top - 5
                    Form2.Label14(2).Left = Form2.Shape1(2).Left + Form2.Shape1(2).Width / 2 - 10
                    Form2.Label14(2).Top = Form2.Shape1(2).Top - 5

                    If Form2.Earth.Checked = True And Form2.HiLo.Checked = True Then
                        Form2.Frame11.Visible = True
                    End If

                Else
                    ' Crosshair case: a circle with 10 passed as its size, plus ±8 px horizontal
                    ' and vertical strokes, all red and 2 wide.
                    sx1 = 2
                    Form2.Pic1_Cir(gskei, zx, zy, sx1, 10, QBColor(12))
                    Form2.Pic_lin(gskei, zx, zy + 8, sx1, zx, zy - 8, QBColor(12))
                    Form2.Pic_lin(gskei, zx + 8, zy, sx1, zx - 8, zy, QBColor(12))
                End If

                w = zx
                d = zy
                sx1 = 1
                ' KenPoXY(0..1) keeps the point's pixel offset from the view centre.
                KenPoXY(0) = zx - MapSizX / 2
                KenPoXY(1) = zy - MapSizY / 2
            End If
        Else
            ' If either box is not six characters long, Command2 is disabled and nothing is drawn.
            Form2.Command2.Enabled = False

        End If
        gskei.Dispose()
    End Sub
    ''' <summary>
    ''' Draws a red crosshair at the stored point (JyX, JyY). It records the point's pixel position
    ''' for Hyouji and its offset from the view centre.
    ''' </summary>
    Public Sub JyuPoint()
        Dim w As Single
        Dim i As Single, d As Single,
        w1 As Single, w2 As Single, w3 As Single, w4 As Single
        Dim zx As Single, zy As Single
        Dim sx1 As Short
        Dim gskei As Drawing.Graphics
        Dim g As String
        gskei = Form2.AutoGraphics(Form2.Picture1)
        ' Zero or negative coordinates mean there is no point, and nothing is drawn.
        If JyX > 0 And JyY > 0 Then
            ' The view test uses the same 100 px margin as DNoPoint but without the 0.02 degree
            ' padding.
            d = XE + (MapSizX + 200) / 2 * Xpc
            w = XE - (MapSizX + 200) / 2 * Xpc
            w3 = YN + (MapSizY + 200) / 2 * Ypc
            w4 = YN - (MapSizY + 200) / 2 * Ypc
            YMax = YN + MapSizY / 2 * Ypc
            Xmin = XE - MapSizX / 2 * Xpc
            sx1 = 1

            w1 = JyX
            w2 = JyY
            If w1 < d And w2 < w3 And w1 > w And w2 > w4 Then

                ' The variable i holds the x pixel here.
                i = (w1 - Xmin) / Xpc
                zy = (YMax - w2) / Ypc

                sx1 = 2
                Form2.Pic1_Cir(gskei, i, zy, sx1, 10, QBColor(12))
                Form2.Pic_lin(gskei, i, zy + 8, sx1, i, zy - 8, QBColor(12))
                Form2.Pic_lin(gskei, i + 8, zy, sx1, i - 8, zy, QBColor(12))
                ' xPo/yPo become the new centre when Hyouji runs with DNoJp = 0.
                xPo = i
                yPo = zy
                sx1 = 1

                ' KenPoXY(2..3) holds this point's pixel offset from the view centre, alongside
                ' DNoPoint's entries 0..1.
                KenPoXY(2) = i - MapSizX / 2
                KenPoXY(3) = zy - MapSizY / 2
            End If

        End If
        gskei.Dispose()
    End Sub
    ''' <summary>
    ''' Recentres and rescales the map, loads its background from the source chosen by GR3D and
    ''' PROMode, and then redraws through JyusouHyouji and G_GIS.
    ''' </summary>
    Public Sub Hyouji()
        Dim NwNw As Short
        Dim Xb As Double, Yb As Double, NN1 As Single, NN2 As Single
        Dim n As Integer, NN3 As String, N45 As Single
        Dim n2 As Long, X1 As Double, Y1 As Double
        Dim nw As Integer

        ' Nothing happens before any centre exists, or while the wait cursor shows that a redraw
        ' is already running.
        if xE = 0 Then Exit Sub
        If Form2.Cursor Is Cursors.WaitCursor Then Exit Sub
        ' Source 3 below zoom 9 is handled entirely by HyoujiW.
        If MapSvNo = 3 And Sizu < 9 Then
            HyoujiW()
            Exit Sub
        End If

        Form2.ContextMenuStrip2.Visible = False

        For NwNw = 0 To 9
            Form2.Line3(NwNw).Visible = False
        Next NwNw

        Form2.Label5(199).Visible = False

        Form2.Cursor = Cursors.WaitCursor
        ' The new centre comes from the pixel xPo/yPo (DNoJp 0), the typed code (1) or JyX/JyY
        ' (2). For example, xPo 100 px right of the view's middle with Xpc=0.0001 moves MxE 0.01
        ' east. Any other DNoJp keeps the previous MxE/MyN.
        If DNoJp = 0 Then
            MxE = XE + (xPo - MapSizX / 2) * Xpc
            MyN = YN - (yPo - MapSizY / 2) * Ypc
        Else
            If DNoJp = 1 Then
                NN3 = " " + Form2.Text1(0).Text + Form2.Text1(1).Text
                MxE = Fnx(NN3)
                NN3 = " " + Form2.Text1(0).Text + Form2.Text1(1).Text
                MyN = Fny(NN3)
                If Form2.座標位置補正データToolStripMenuItem.Checked = True Then
                    ' Xb temporarily receives the y correction here. The next lines then overwrite
                    ' Xb with the view's west edge.
                    N45 = 座標補正.ZuXYZn_N(MxE - 142, MyN - 42, Xb, n2)
                    MxE = MxE + N45
                    MyN = MyN + Xb
                End If
            Else
                If DNoJp = 2 Then
                    MxE = JyX : MyN = JyY
                End If
            End If
        End If
        Yb = MxE + xC / 2 * Xpc
        Xb = MxE - xC / 2 * Xpc
        NN1 = MyN + yC / 2 * Ypc
        NN2 = MyN - yC / 2 * Ypc

        ' At zoom 12 with Option1(12) unchecked, no image is fetched: the map is enlarged,
        ' rescaled and redrawn.
        If Sizu = 12 And Form2.Option1(12).Checked = False Then
            Form2.拡大()
            MapSiz = Sizu
            Form2.Shape2.Visible = False
            Form2.Command1.Enabled = False
            If MapTip = 0 Or ((GR3D > 1 And Sizu < 4) Or PROMode = 0) Then
                X_Bay_Kjun = 0.82 : Y_Bay_Kjun = 0.7283333
            Else
                X_Bay_Kjun = 0.66 / Math.Cos(3.14159265358979 * (MyN) / 180)
                Y_Bay_Kjun = 0.533 / Math.Cos(3.14159265358979 * (MyN) / 180)
            End If
            ' The scale halves with each zoom step. For example, 0.82/60/560 ≈ 2.44e-5 degrees per
            ' pixel at MapSiz 8, and a quarter of that at MapSiz 10.
            Xpc = X_Bay_Kjun / 60 / 560 * (2 ^ (8 - MapSiz))  '横幅(緯度・東経)
            '2006/09/30 min変更
            If GR3D > 1 And Sizu > 4 And Sizu < 10 Then
                ' The constant equals 0.82/60/560. Here it is also divided by the cosine of the
                ' latitude and by 1.125.
                Xpc = 2.4404761904761902E-05 * (2 ^ (8 - MapSiz)) * 1 / Math.Cos(3.14159265358979 * (MyN) / 180) / 1.125
            End If
            Ypc = Y_Bay_Kjun / 60 / 560 * (2 ^ (8 - MapSiz))  '縦幅(緯度・東経)
            ' For GR3D above 3, the scale is the degree span between adjacent tiles at zoom
            ' MapSiz+7 divided by 256. That result replaces the values just assigned.
            If GR3D > 3 Then
                Ypc = 0.597 * Math.Cos(MyN * 3.14159265358979 / 180) / 0.725374379927076 / (2 ^ (MapSiz - 3)) / 600
                Xpc = 0.825 / (2 ^ (MapSiz - 3)) / 600
                Dim tx As Long = Int(Google.lX(MxE, (MapSiz + 7)))
                Dim ty As Long = Int(Google.lY(MyN, (MapSiz + 7)))
                Ypc = (Google.MapY(ty, (MapSiz + 7)) - Google.MapY(ty + 1, (MapSiz + 7))) / 256
                Xpc = (Google.MapX(tx + 1, (MapSiz + 7)) - Google.MapX(tx, (MapSiz + 7))) / 256
            End If

            XE = MxE : YN = MyN
            JyusouHyouji()
        Else
            ' The loop runs once. When P_GIS returns -1, Continue Do repeats it with GR3D set to
            ' 0, so the next pass picks another source branch.
            Do

                X1 = 平面直角座標変換.世界座標変換X(MyN, MxE)
                Y1 = 平面直角座標変換.世界座標変換Y(MyN, MxE)
                ' D_Gps is the gap between the world-coordinate conversion of the centre and the
                ' centre itself. Kml_Pr subtracts it from every track point.
                D_Gps(0) = X1 - MxE : D_Gps(1) = Y1 - MyN

                Google.Panl_ST = True
                ' GR3D 2 clears the background. GR3D 3 and PROMode 2 use P_GIS with a layer letter
                ' picked by MapBic(0). GR3D 4 or more uses B_GIS. Everything else downloads a
                ' single GIF.
                If GR3D = 2 Then
                    Form2.Panel1.BackgroundImage = Nothing
                    Google.Panl_ST = False
                ElseIf GR3D = 3 And Sizu < MapMaxSiz Then
                    If Form2.MapBic(0).Checked = True Then
                        nw = P_GIS(MxE, MyN, Sizu, "Z")
                    Else
                        nw = P_GIS(MxE, MyN, Sizu, "B")
                    End If
                    If MapSiz < Sizu Then
                        Form2.拡大()
                    End If
                    If nw = -1 Then GR3D = 0 : Continue Do
                ElseIf GR3D = 0 And Sizu < MapMaxSiz And PROMode = 2 Then
                    If Form2.MapBic(0).Checked = True Then
                        nw = P_GIS(MxE, MyN, Sizu, "V")
                    Else
                        nw = P_GIS(MxE, MyN, Sizu, "L")
                    End If
                    If MapSiz < Sizu Then
                        Form2.拡大()
                    End If
                    If nw = -1 Then GR3D = 0 : Continue Do
                Else
                    If GR3D >= 4 Then
                        B_GIS(MxE, MyN, (Sizu + 7))
                        If MapSiz < Sizu Then
                            Form2.拡大()
                        End If
                    Else
                        Dim kn As Short
                        ' KN is GR3D Mod 3 only at zoom 4 or below; above that it is 0.
                        If Sizu > 4 Then kn = 0 Else kn = GR3D Mod 3
                        NN3 = MapSvURL(MapSvNo Mod 3) & "?MAP=" & OldMapfan & "&ZM=" & (Sizu + 2) & "&SZ=" & MapSizX & "," & MapSizY & "&OPT=e0000011&KN=" & kn & "&COL=" & MapColor

                        Form2.Inet_BFil(NN3, MyDir & "\GhDt.gif")
                        ' Errors are ignored from here to the end of Hyouji, including in the file
                        ' reads and the later redraw.
                        On Error Resume Next
                        n = FileLen(MyDir & "\GhDt.gif")
                        ' Above zoom 9, a GIF whose size falls in a narrow band triggers a second
                        ' request at a lower ZM. For MapSizX=880 and MapSizY=660, the band is 5280
                        ' to 7280 bytes.
                        If Sizu > 8 And ((n < (MapSizX / 110) * MapSizY + 2000) And (n > (MapSizX / 110) * MapSizY)) Then

                            If Sizu = 10 Then
                                ' The replacement is requested at a quarter (zoom 10) or half
                                ' size, 160 px taller before that division.
                                NN3 = MapSvURL(MapSvNo Mod 3) & "?MAP=" & OldMapfan & "&ZM=" & (Sizu + 0) & "&SZ=" & MapSizX / 4 & "," & (MapSizY + 160) / 4 & "&OPT=e0000000&KN=" & kn & "&COL=" & MapColor
                                Form2.Inet_BFil(NN3, MyDir & "\GhDt.gif")
                            Else
                                NN3 = MapSvURL(MapSvNo Mod 3) & "?MAP=" & OldMapfan & "&ZM=" & (Sizu + 1) & "&SZ=" & MapSizX / 2 & "," & (MapSizY + 160) / 2 & "&OPT=e0000000&KN=" & kn & "&COL=" & MapColor
                                Form2.Inet_BFil(NN3, MyDir & "\GhDt.gif")
                            End If

                            Form2.Panel1.BackgroundImageLayout = ImageLayout.None
                            Form2.Panel1.BackgroundImage = Nothing
                            Dim bmp As New Bitmap(Form2.Panel1.Width, Form2.Panel1.Height)
                            Dim g As Graphics = Drawing.Graphics.FromImage(bmp)
                            Dim im As Image = Bitmap.FromFile(SysPas(MyDir & "\GhDt.gif"))

                            ' The image is drawn 80 px above the panel's top edge, so rows above
                            ' y=80 are cut off.
                            g.DrawImage(im, 0, -80, im.Width, im.Height)

                            im.Dispose()
                            g.Dispose()
                            Form2.Panel1.BackgroundImage = bmp
                            Form2.Panel1.BackgroundImageLayout = ImageLayout.None
                        Else
                            Form2.Panel1.BackgroundImageLayout = ImageLayout.None
                            Form2.Panel1.BackgroundImage = Bitmap.FromFile(SysPas(MyDir & "\GhDt.gif"))

                        End If

                        ' The temporary GIF is deleted once it has been loaded into the panel.
                        Kill(MyDir & "\GhDt.gif")
                    End If
                End If
                Exit Do
            Loop
            ' Panel1 is repositioned from the size difference between Picture1 and the form's
            ' client area, with Picture1 hidden while it moves.
            PT = 50 - (Form2.Picture1.Height - Form2.ClientRectangle.Height + 50) / 2
            PL = 7 - (Form2.Picture1.Width - Form2.ClientRectangle.Width - 7) / 2
            Form2.Picture1.Visible = False
            Form2.Panel1.Top = PT : Form2.Panel1.Left = PL
            Form2.Picture1.Visible = True

            ' The scale is recomputed the same way as in the zoom-12 path. It uses MyN, so it
            ' follows the new centre's latitude.
            MapSiz = Sizu
            Form2.Shape2.Visible = False
            Form2.Command1.Enabled = False
            If MapTip = 0 Or ((GR3D > 1 And Sizu < 4) Or PROMode = 0) Then
                X_Bay_Kjun = 0.82 : Y_Bay_Kjun = 0.7283333
            Else
                X_Bay_Kjun = 0.66 / Math.Cos(3.14159265358979 * (MyN) / 180)
                Y_Bay_Kjun = 0.533 / Math.Cos(3.14159265358979 * (MyN) / 180)
            End If
            Xpc = X_Bay_Kjun / 60 / 560 * (2 ^ (8 - MapSiz))  '横幅(緯度・東経)
            '2006/09/30 min 変更
            If GR3D > 1 And Sizu > 4 And Sizu < 10 Then
                Xpc = 2.4404761904761902E-05 * (2 ^ (8 - MapSiz)) * 1 / Math.Cos(3.14159265358979 * (MyN) / 180) / 1.125
            End If
            Ypc = Y_Bay_Kjun / 60 / 560 * (2 ^ (8 - MapSiz))  '縦幅(緯度・東経)
            If GR3D > 3 Then
                Dim tx As Long = Int(Google.lX(MxE, (MapSiz + 7)))
                Dim ty As Long = Int(Google.lY(MyN, (MapSiz + 7)))
                Ypc = (Google.MapY(ty, (MapSiz + 7)) - Google.MapY(ty + 1, (MapSiz + 7))) / 256
                Xpc = (Google.MapX(tx + 1, (MapSiz + 7)) - Google.MapX(tx, (MapSiz + 7))) / 256
            End If


            ' The new centre is committed to XE/YN only after the background is loaded. The fetch
            ' routines receive MxE/MyN directly.
            XE = MxE : YN = MyN
            JyusouHyouji()
            Form2.Cursor = Cursors.WaitCursor
            ' G_GIS runs under the wait cursor. The cursor returns to default afterwards, which
            ' also ends the redraw guard at the top of Hyouji.
            nw = G_GIS() 'GCS地図
            Form2.Cursor = Cursors.Default
            If Form2.任意文字表示ToolStripMenuItem.Checked = True Then
                Form2.Label5(198).Visible = True
            End If
        End If
    End Sub
End Module
