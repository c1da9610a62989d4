' Redraws the map around a new centre point and then redraws every overlay on top of it. HyoujiW
' picks the centre from the screen position, the text boxes or stored coordinates. It then tries
' the GIS request routines and otherwise downloads two map tiles and joins them side by side.
' HyoujiW2 redraws at a given scale from the stored centre. R_GIS requests a map through a shared
' directory by writing a request file and polling for the image. Centre, scale (Sizu, MapSiz),
' per-pixel sizes (Xpc, Ypc) and the map mode GR3D are module state shared by all of these
' routines and by the drawing routines they call.
Option Strict Off
Option Explicit On

Partial Module Module1

    Public Sub HyoujiW()

        ' A wait cursor means a redraw is already running. R_GIS pumps DoEvents while it polls, so
        ' this guard stops a second redraw from starting inside the first.
        If Form2.Cursor Is Cursors.WaitCursor Then Exit Sub

        Dim M As Integer
        Dim Mapfan As String
        Dim Mapfan2 As String
        Dim GxW As Single
        Dim MxW As Single
        Dim JxW As Single
        Dim JyW As Single
        Dim ZnW As Long
        Dim BitG As String
        Dim Image2(1) As Image
        Dim Msc As String
        Dim RvS As Short

        For M = 0 To 9
            Form2.Line3(M).Visible = False
        Next


        Form2.Label5(199).Visible = False       '代行情報　クリア
        Form2.Cursor = Cursors.WaitCursor           'カーソルを砂時計にして
        ' DNoJp picks the centre source: 0 is the clicked screen point, 1 is the two text boxes, 2
        ' is JyX/JyY. It is reset to 0 afterwards, so the next call uses the screen point again.
        If DNoJp = 0 Then
            ' The offset of the click from the map centre is scaled to degrees. For example, with
            ' MapSizX 1100 and xPo 650 the point is 100 px right, so MxE = XE + 100*Xpc. Y is
            ' subtracted because screen rows grow downward, and the half height includes 20 extra
            ' pixels.
            MxE = XE + (xPo - MapSizX / 2) * Xpc
            MyN = YN - (yPo - (MapSizY + 20) / 2) * Ypc
        ElseIf DNoJp = 1 Then
            BitG = " " & Form2.Text1(0).Text & Form2.Text1(1).Text
            'NTTドコモGPS
            MxE = Fnx(BitG)
            BitG = " " & Form2.Text1(0).Text & Form2.Text1(1).Text
            MyN = Fny(BitG)
            ' When correction data is enabled, the offsets returned by the correction table are
            ' added to the parsed coordinates.
            If Form2.座標位置補正データToolStripMenuItem.Checked = True Then
                JxW = 座標補正.ZuXYZn_N(MxE - 142, MyN - 42, JyW, ZnW)
                MxE = MxE + JxW
                MyN = MyN + JyW

            End If
        ElseIf DNoJp = 2 Then
            MxE = JyX
            MyN = JyY
        End If
        DNoJp = 0
        ' GxW is half the spacing between the two tile centres, in degrees of longitude. For
        ' example, X_Bay_Kjun 0.82 and Sizu 8 give 230*0.82/60/560 ≈ 0.005613, and each step down
        ' in Sizu doubles it.
        GxW = 230 * X_Bay_Kjun / 60 / 560 * (2 ^ (8 - Sizu))        '測定場所確認用　矢印表示１ｍ四方幅
        '下記関数に、座標・ｼｽﾃﾑ番号を与えてCall
        Dim ret As Short
        ' Each pass either leaves through GoTo Jmp2 after a GIS call succeeds, or falls back to
        ' GR3D 0 when a call returns -1 and loops again. A fallback from mode 3 can then try the
        ' "V"/"L" request when PROMode is 2; otherwise Exit Do leads to the tile download.
        Do While True
            Dim Hyoujix As Double
            Dim Hyoujiy As Double
            Hyoujix = 世界座標変換X(MyN, MxE)
            Hyoujiy = 世界座標変換Y(MyN, MxE)
            ' D_Gps keeps the difference between the world-converted position and the local one,
            ' for use by other routines.
            D_Gps(0) = Hyoujix - MxE
            D_Gps(1) = Hyoujiy - MyN
            Panl_ST = True

            ' Mode 2 shows no background image and clears Panl_ST before drawing only the
            ' overlays.
            If GR3D = 2 Then
                Form2.Panel1.BackgroundImage = Nothing
                Panl_ST = False
                GoTo Jmp2
            End If
            If GR3D = 3 And Sizu < MapMaxSiz Then      '****3*****
                If Form2.MapBic(0).Checked = True Then
                    ret = P_GIS(MxE, MyN, Sizu, "Z")
                Else
                    ret = P_GIS(MxE, MyN, Sizu, "B")
                End If
                If ret = -1 Then
                    GR3D = 0
                Else
                    GoTo Jmp2
                End If
            ElseIf GR3D = 0 And Sizu < MapMaxSiz And PROMode = 2 Then        '****3*****
                If Form2.MapBic(0).Checked = True Then
                    ret = P_GIS(MxE, MyN, Sizu, "V")
                Else
                    ret = P_GIS(MxE, MyN, Sizu, "L")
                End If
                If ret = -1 Then
                    GR3D = 0
                Else
                    GoTo Jmp2
                End If
            Else
                Exit Do
            End If

        Loop

        ' Modes 4 and above go to B_GIS at zoom Sizu+7 instead of downloading tiles.
        If GR3D >= 4 Then
            B_GIS(MxE, MyN, Sizu + 7)
            GoTo Jmp2
        End If

        '***********MapFan
        Mapfan2 = "E" & Int(MxE)
        Mapfan2 = Mapfan2 & "." & Int((MxE - Int(MxE)) * 60)
        Mapfan2 = Mapfan2 & "." & Format((((MxE - Int(MxE)) * 60 - Int((MxE - Int(MxE)) * 60)) * 60), "00.000")
        Mapfan2 = Mapfan2 & "N" & Int(MyN)
        Mapfan2 = Mapfan2 & "." & Int((MyN - Int(MyN)) * 60)
        Mapfan2 = Mapfan2 & "." & Format((((MyN - Int(MyN)) * 60 - Int((MyN - Int(MyN)) * 60)) * 60), "00.000")
        ' OldMapfan keeps the centre string so the error path can rebuild the key at Jmp1 without
        ' recomputing it.
        OldMapfan = Mapfan2
Jmp1:
        Msc = MapKEY(OldMapfan)
        ' RvS is 0 above scale 3 and otherwise takes GR3D Mod 3; it is sent as the KN parameter.
        If Sizu > 3 Then
            RvS = 0
        Else
            RvS = GR3D Mod 3
        End If

        Form2.Shape2.Visible = False

        ' Two tiles are fetched, centred GxW west (M=0) and GxW east (M=1) of MxE, and OldMapfanW
        ' keeps both centre strings for reuse by HyoujiW2.
        For M = 0 To 1
            'MapfanW=1連の　GIS換算座標
            MxW = MxE + (M * 2 - 1) * GxW
            Mapfan2 = "E" & Int(MxW)
            Mapfan2 = Mapfan2 & "." & Int((MxW - Int(MxW)) * 60)
            Mapfan2 = Mapfan2 & "." & Format((((MxW - Int(MxW)) * 60 - Int((MxW - Int(MxW)) * 60)) * 60), "00.000")
            Mapfan2 = Mapfan2 & "N" & Int(MyN)
            Mapfan2 = Mapfan2 & "." & Int((MyN - Int(MyN)) * 60)
            Mapfan2 = Mapfan2 & "." & Format((((MyN - Int(MyN)) * 60 - Int((MyN - Int(MyN)) * 60)) * 60), "00.000")

            OldMapfanW(M) = Mapfan2
            Mapfan = "http://mapserv.mapfan.com/cgi-bin/map/mfwmapserv.cgi?MAP=" & Mapfan2 & "&ZM=" & (Sizu + 2) & "&SZ=640,820&OPT=e0000000&KN=" & RvS & "&COL=" & MapColor & Msc
            ' A failed download jumps to H1, which calls MapSvNoP1 and resumes at Jmp1, rebuilding
            ' the key and fetching both tiles again.
            On Error GoTo H1
            Form2.Inet_BFil(Mapfan, MyDir & "\GhDt.gif")

            On Error Resume Next
            Image2(M) = System.Drawing.Bitmap.FromFile(SysPas(MyDir & "\GhDt.gif"))
            Kill(MyDir & "\GhDt.gif")
        Next

        '******************************************************************
        Form2.Panel1.BackgroundImage = Nothing
        Form2.Picture1.Width = MapSizX + 4

        Dim NewBMP As New Bitmap(Form2.Panel1.Width, Form2.Panel1.Height)
        Dim myGraphics As Graphics = Graphics.FromImage(NewBMP)

        ' Each tile is 640 wide and the east one starts at x 460, so the tiles overlap by 180 px.
        ' The west tile is drawn last and covers the overlap, and y -10 drops the top 10 rows.
        myGraphics.DrawImage(Image2(1), 460, -10)    '地図座標waku座標　関連 90＋370
        myGraphics.DrawImage(Image2(0), 0, -10)

        ' The tiles were loaded from a file, so they are disposed once copied into NewBMP, which
        ' the panel keeps.
        Image2(0).Dispose()
        Image2(1).Dispose()
        myGraphics.Dispose()

        Form2.Panel1.BackgroundImage = NewBMP
        Form2.Picture1.Height = MapSizY
        Form2.Panel1.BackgroundImageLayout = ImageLayout.None

Jmp2:
        Form2.Shape2.Visible = False

        MapSiz = Sizu
        Form2.Command1.Enabled = False

        ' Ypc is computed from Y_Bay_Kjun as it stands before this call updates it below.
        Ypc = ((Y_Bay_Kjun / 60) / 560) * (2 ^ (8 - MapSiz))       '緯度

        ' Fixed factors are used when MapTip is 0, for GIS modes at scale below 4, or when PROMode
        ' is 0. Otherwise the factors are divided by cos(latitude); for example, at 35°
        ' 0.66/0.8192 ≈ 0.806.
        If (MapTip = 0) Or ((GR3D > 1) And (Sizu < 4)) Or (PROMode = 0) Then
            X_Bay_Kjun = 0.82
            Y_Bay_Kjun = 0.7283333

        Else        '逆数余弦

            X_Bay_Kjun = 0.66 / Math.Cos(Math.PI * MyN / 180.0#)
            Y_Bay_Kjun = 0.533 / Math.Cos(Math.PI * MyN / 180.0#)

        End If
        ' Xpc is degrees of longitude per pixel. For example, 0.82 at MapSiz 8 gives 0.82/60/560 ≈
        ' 2.44e-5.
        Xpc = X_Bay_Kjun / 60 / 560 * (2 ^ (8 - MapSiz))

        '経度補正
        If (GR3D > 1) And Sizu > 4 And Sizu < 10 Then
            Xpc = ((0.82 / 60) / 560) * (2 ^ (8 - MapSiz)) * 1 / Math.Cos(Math.PI * MyN / 180.0#) / 1.125

        End If

        ' For modes above 3, the pixel sizes come from the span of one 256-pixel tile at zoom
        ' MapSiz+7. The tile used is the one containing the centre.
        If GR3D > 3 Then
            Ypc = 0.597 * System.Math.Cos(MyN * System.Math.PI / 180.0#) / 0.725374379927076 / (2 ^ (MapSiz - 3)) / 600
            Xpc = 0.825 / (2 ^ (MapSiz - 3)) / 600
            ' 画面左上の座標から、左上の基準点（ピクセルで座標が表せるときのピクセル座標）までの距離を計算
            Dim gpsctrX As Long = Int(lX(MxE, MapSiz + 7))
            Dim gpsctrY As Long = Int(lY(MyN, MapSiz + 7))

            Ypc = (MapY(gpsctrY, MapSiz + 7) - MapY(gpsctrY + 1, MapSiz + 7)) / 256     '3次4次右左ｚｕｒｅ修正     
            Xpc = (MapX(gpsctrX + 1, MapSiz + 7) - MapX(gpsctrX, MapSiz + 7)) / 256
        End If

        ' XE/YN become the new centre, which the next screen-point redraw and HyoujiW2 start from.
        XE = MxE
        YN = MyN

        Call JyusouHyouji()
        ret = G_GIS()

        Form2.Cursor = Cursors.Default             'カーソルを元に戻す
        ' The panel is shifted so the picture is centred in the client area. For example, with a
        ' height of 800 and a client height of 700, Top = 50-(800-700+50)/2 = -25.
        Form2.Panel1.Top = (50 - (Form2.Picture1.Height - Form2.ClientRectangle.Height + 50) / 2)
        Form2.Panel1.Left = (7 - (Form2.Picture1.Width - Form2.ClientRectangle.Width - 7) / 2)
        If Form2.任意文字表示ToolStripMenuItem.Checked = True Then Form2.Label5(198).Visible = True
        Exit Sub
' This entry point is reached only through On Error GoTo H1 around the tile download.
H1:
        Call MapSvNoP1()
        Resume Jmp1

    End Sub
    ''' <summary>
    ''' Redraws at scale siz around the stored centre without reading a new position. Modes below 4
    ''' that leave the loop draw nothing here, and in every case MapSiz becomes siz.
    ''' </summary>
    Public Sub HyoujiW2(ByRef siz As Short) ':最小サイズ暴走防止
        Dim i, Uu As Integer
        Dim Mapfan As String
        Dim Mapfan2 As String
        Dim GxW As Single
        Dim MxW As Single
        Dim Image2(1) As Image
        Dim Msc As String
        Dim RvS As Short

        For i = 0 To 9
            Form2.Line3(i).Visible = False
        Next

        Form2.Label5(199).Visible = False       '代行情報　クリア
        Panl_ST = True

Jmp1:

        Do While True
            If GR3D = 2 Then
                Form2.Panel1.BackgroundImage = Nothing
                Panl_ST = False
                GoTo JP1
            End If
            If GR3D = 3 And Sizu < MapMaxSiz Then      '****3*****
                If Form2.MapBic(0).Checked = True Then
                    Uu = R_GIS(MxE, MyN, Sizu, "Z")
                Else
                    Uu = R_GIS(MxE, MyN, Sizu, "B")
                End If
                If Uu = -1 Then
                    GR3D = 0
                Else
                    GoTo JP1
                End If
            ElseIf GR3D = 0 And Sizu < MapMaxSiz And PROMode = 2 Then        '****3*****

                If Form2.MapBic(0).Checked = True Then
                    Uu = R_GIS(MxE, MyN, Sizu, "V")
                Else
                    Uu = R_GIS(MxE, MyN, Sizu, "L")
                End If
                If Uu = -1 Then
                    GR3D = 0
                Else
                    GoTo JP1
                End If
            Else
                Exit Do
            End If
        Loop

        '****4*****
        If GR3D = 4 Then
            Dim key As Boolean
            key = GooglMap(Form2.Panel1, MxE, MyN, Sizu + 7, GR3D - 4, "gif")
            If key = False Then MsgBox("GoogleMap利用回数オーバー。数時間を空けて利用してください。")
        ElseIf GR3D > 4 And GR3D < 8 Then
            Dim key As Boolean
            key = GooglMap(Form2.Panel1, MxE, MyN, Sizu + 7, GR3D - 4, "jpg")
            If key = False Then MsgBox("GoogleMap利用回数オーバー。数時間を空けて利用してください。")
        ElseIf GR3D >= 8 Then

            If Sizu > 4 Then
                RvS = 0
            Else
                RvS = GR3D Mod 3
            End If

            Msc = MapKEY(OldMapfan)


            ' The two tile centres are recomputed from XE/YN only when the scale changes;
            ' otherwise the OldMapfanW strings from the last HyoujiW are reused.
            If siz <> MapSiz Then

                GxW = 230 * X_Bay_Kjun / 60 / 560 * (2 ^ (8 - siz))        '測定場所確認用　矢印表示１ｍ四方幅
                MxE = XE
                MyN = YN

                For i = 0 To 1

                    'MapfanW=1連の　GIS換算座標
                    MxW = MxE + (i * 2 - 1) * GxW
                    Mapfan2 = "E" & Int(MxW)
                    Mapfan2 = Mapfan2 & "." & Int((MxW - Int(MxW)) * 60)
                    Mapfan2 = Mapfan2 & "." & Format((((MxW - Int(MxW)) * 60 - Int((MxW - Int(MxW)) * 60)) * 60), "00.000")
                    Mapfan2 = Mapfan2 & "N" & Int(MyN)
                    Mapfan2 = Mapfan2 & "." & Int((MyN - Int(MyN)) * 60)
                    Mapfan2 = Mapfan2 & "." & Format((((MyN - Int(MyN)) * 60 - Int((MyN - Int(MyN)) * 60)) * 60), "00.000")

                    OldMapfanW(i) = Mapfan2
                Next i
            End If



            For i = 0 To 1

                ' Unlike HyoujiW, the base address comes from MapSvURL(MapSvNo), so a server
                ' switch made on the error path changes the URL.
                Mapfan = MapSvURL(MapSvNo) & "?MAP=" & OldMapfanW(i) & "&ZM=" & (siz + 2) & "&SZ=640,820&OPT=e0000000&KN=" & RvS & "&COL=" & MapColor & Msc

                Form2.Inet_BFil(Mapfan, MyDir & "\GhDt.gif")
                On Error GoTo H1
                Image2(i) = System.Drawing.Bitmap.FromFile(SysPas(MyDir & "\GhDt.gif"))
                Kill(MyDir & "\GhDt.gif")
            Next i

            '************************************
            Form2.Panel1.BackgroundImage = Nothing

            Form2.Picture1.Width = MapSizX + 4

            Dim NewBMP As New Bitmap(Form2.Panel1.Width, Form2.Panel1.Height)
            Dim myGraphics As Graphics = Graphics.FromImage(NewBMP)

            myGraphics.DrawImage(Image2(1), 460, -10)    '地図座標waku座標　関連 90＋370
            myGraphics.DrawImage(Image2(0), 0, -10)

            Image2(0).Dispose()
            Image2(1).Dispose()
            myGraphics.Dispose()

            Form2.Panel1.BackgroundImage = NewBMP
            Form2.Picture1.Height = MapSizY
            Form2.Panel1.BackgroundImageLayout = ImageLayout.None

        End If '********* GRID 4 ******************

JP1:
        MapSiz = siz

        If Form2.任意文字表示ToolStripMenuItem.Checked = True Then Form2.Label5(198).Visible = True

        Exit Sub
' Any load error calls MapSvNoP1 and restarts at Jmp1, which runs the whole mode selection again.
H1:
        Call MapSvNoP1()
        Resume Jmp1

    End Sub

    ''' <summary>
    ''' 画面の座標を取得しますう
    ''' </summary>
    ''' <param name="GX">画面左上の座標</param>
    ''' <param name="GY">画面左上の座標</param>
    ''' <param name="GSZ">拡大率</param>
    ''' <param name="RV">取得する座標のタイプ（ＧＩｓ座標か、坪廟座標かX,Y互換か　またＷＭＳ）</param>
    ''' <returns>成功なら　１</returns>
    ''' <remarks>この機能は、画面から座標をキャッチするルーチンに過ぎない</remarks>
    Public Function R_GIS(ByRef GX As Single, ByRef GY As Single, ByRef GSZ As Short, ByRef RV As String) As Short

        ' ShowAlt is Static, so the Explorer fallback below happens at most once per program run,
        ' not once per call.
        Static ShowAlt As Short
        Dim Myhw As String

        ' The requested image size follows the selected MapBic option; if none is checked, the
        ' previous MapSizX/MapSizY remain.
        If Form2.MapBic(0).Checked = True Then
            MapSizX = 1100
            MapSizY = 800

        ElseIf Form2.MapBic(1).Checked = True Then
            MapSizX = 1600
            MapSizY = 1200

        ElseIf Form2.MapBic(2).Checked = True Then
            MapSizX = 2400
            MapSizY = 1800

        End If
        Form2.Tcex(0).Text = SVDir

        ' The request name encodes the position and parameters. For example, GX 139.5 and GY 35.25
        ' give "13950000&3525000&1100&800&Z&...", and the scale is sent as Hex(GSZ+1), so GSZ 9
        ' becomes "A".
        Myhw = "1" & Int((GX - 100) * 100000) & "&" & Int(GY * 100000) & "&" & MapSizX & "&" & MapSizY & "&" & RV & "&" & Hex(GSZ + 1) & "&" & MapColor

        ' An ftp directory returns 0 at once without writing a request.
        If LCase(Mid(SVDir, 1, 3)) = "ftp" Then
            Exit Function
        End If

        On Error Resume Next

Jgif2:

        If PNGchk = 1 Then
            ' Opening in Binary mode creates an empty file, which serves as the request. PNGchk
            ' selects the .PMAP request and .PNG reply, or .MAP and .jpg.
            FileOpen(1, SVDir & Myhw & ".PMAP", OpenMode.Binary)

        Else
            FileOpen(1, SVDir & Myhw & ".MAP", OpenMode.Binary)
        End If

        FileClose(1)

        Form2.Picture1.Height = MapSizY + 4
        Form2.Picture1.Width = MapSizX + 4
        Dim Myhw2 As String
        Dim ZZZ As String

        Dim ZZZ2() As String
        ZZZ2 = Split(Myhw, "&")
        Form2.Tcex(1).Text = Join(ZZZ2, "_")


        Dim TT As Short

        Dim YYY As Integer
        ' Polls at most 20 times. Each poll waits until Timer3 is disabled, pumping events
        ' meanwhile.
        Do While TT < 20
            Form2.Timer3.Enabled = True

            Do While Form2.Timer3.Enabled = True
                System.Windows.Forms.Application.DoEvents()
            Loop
            TT = TT + 1
            If PNGchk = 1 Then
                Myhw2 = SVDir & Myhw & ".PNG"
            Else
                Myhw2 = SVDir & Myhw & ".jpg"
            End If

            ZZZ = Dir(Myhw2, FileAttribute.Normal)

            If ZZZ <> "" Then
                ' A reply of 10 bytes or less is treated as not ready yet. A valid reply is shown,
                ' then deleted, and the function returns 1; if no reply arrives, the result stays
                ' 0.
                If FileLen(Myhw2) > 10 Then
                    Form2.Panel1.BackgroundImageLayout = ImageLayout.None

                    If PNGchk = 1 Then
                        Form2.Panel1.BackgroundImage = System.Drawing.Bitmap.FromFile(SysPas(SVDir & Myhw & ".PNG"))
                    Else
                        Form2.Panel1.BackgroundImage = System.Drawing.Bitmap.FromFile(SysPas(SVDir & Myhw & ".jpg"))

                    End If
                    Form2.Panel1.BackgroundImageLayout = ImageLayout.None
                    Kill(Myhw2)
                    Form2.Timer3.Enabled = False
                    R_GIS = 1
                    Exit Do

                End If
            End If
            ' At the tenth poll, when SVDir is the share named here, Explorer is opened on it once
            ' and the count restarts. At poll 15 the request file is written again via Jgif2.
            If TT = 10 And InStr(SVDir, "\\fileserver.example\") > 0 And ShowAlt = 0 Then
                YYY = Shell("explorer.exe \\fileserver.example\pub\llsmap\MAP", AppWinStyle.MinimizedFocus)
                ShowAlt = 1
                TT = 0

            End If
            If TT = 15 And ShowAlt = 1 Then
                ShowAlt = 2
                GoTo Jgif2
            End If
        Loop

        If TT >= 60 And ShowAlt = 0 Then
            SVDir = "\\fileserver.example\pub\llsmap\MAP\"
        End If

    End Function
    ''' <summary>
    ''' Clears every overlay label and the picture, then redraws all overlay layers in a fixed order
    ''' for the current centre and scale.
    ''' </summary>
    Public Sub JyusouHyouji()
        CFN = 0
        For jcf As Short = 0 To 199
            Form2.Label5(jcf).Visible = False
        Next

        Form2.Picture1.Image = Nothing

        Call MesLien()

        ' Correction data is loaded only when its menu item is checked and ZTn is still 0.
        If Form2.座標位置補正データToolStripMenuItem.Checked = True And 座標補正.ZTn = 0 Then
            座標補正.ZureLood()
        End If


        If Form2.Souden.Checked = True Or Form2.TetuNo(0).Checked = True Or Form2.TetuNo(1).Checked = True Then
            Call Soudensen()
        End If

        Call HiKaiPr()                                  '海底ｹｰﾌﾞﾙ
        Call EarthPR()                                  '地中送電線
        Call RaiPR(0)                                   '架空配電線　管理NO.なし
        Call DENPr()                                    '電力供給設備・他社配電線
        Call KeiPr()
        Kml_Pr()
        Call PotoURLPR()
        Call FukaPR()
        Call HiSVRPr()
        Call HiTrPr()
        Call HiArPr()
        Call FusenPR()
        Call Sisen_Pr()
        Call HiKouPr()
        Call マンホール表示()

        If Form2.ToolStripMenuItem2.Checked = True Then 停電低圧線検索()

        Form2.Picture1.Refresh()

        If Form2.Shape1(0).Visible = True Then
            Form2.Shape1_Vew()
        End If

        If Form2.Shape3.Visible = True Then
            Form2.Shape3_Mov(Form2.Shape3.Left + 25, Form2.Shape3.Top + 25, True)
        End If
        ' Label 198 was hidden by the loop above, so it is shown again when its menu item is on.
        If Form2.任意文字表示ToolStripMenuItem.Checked = True Then Form2.Label5(198).Visible = True
        Form2.KajyuCx()

    End Sub

    Public Sub 公図表示()
        Dim MXt0(1) As Integer

        ' CheckBox6 selects which land map routine draws at Jx, Jy.
        If Form2.CheckBox6.Checked = True Then
            Call Form2.用地図表示0(Jx, Jy)
        Else
            Call Form2.用地図表示(Jx, Jy)
        End If

    End Sub

End Module
