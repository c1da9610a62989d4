Imports System.IO
Imports System.Math

Partial Module Google
    ''' <summary>
    ''' Draws the map for the current view: it picks a tile source from GR3D, works out which tile
    ''' columns and rows cover a MapSizX by MapSizY area around the shifted position, and downloads
    ''' any tile that is missing or too small in the MyDir cache. It then paints each cached tile
    ''' onto Form2.Picture4 and makes that image Panel1's background. Z is ByRef and is lowered by
    ''' one for 512-pixel sources, so the caller sees that changed zoom.
    ''' </summary>
    Public Sub OpenStreetMap(ByRef Pic As Object, ByRef E0 As Double, ByRef N0 As Double, ByVal Z As Short)

        '       OSM Mapを開く
        Dim chds(2), SStr As String, FP1 As Image, I_Z, XY(1), S_X, S_Y As Short, BasL As Short = 256
        Dim GE, GN As Double, dX, dY, GX, GY As Double, B_Gdata() As Byte, D_File As String
        Dim MyD As String = "\\10.127.252.69\map\F " & (GR3D - 4) & "Z\"
        Form2.Label17.Text = "ⓒOpenStreetMap"
        Form2.Label17.ForeColor = Color.Black
        Form2.Label17.Visible = True
        ' FNo stays in 0 to 9. It is advanced here and again before the tile loop, and its final
        ' value names the upload batch file written at the end.
        FNo = (FNo + 1) Mod 10

        ' I_Z keeps the zoom as requested, because Z may be lowered later. Most of the per-source
        ' zoom limits below test I_Z rather than Z.
        I_Z = Z
        Form2.Cursor = Cursors.WaitCursor

        Form2.LB5.Text = " -- /--   " & Format((Timer - cxT), "#0.000s")
        ' The D_Gps offsets are added to the given position. Cases 20 and 21 still test the
        ' unshifted E0 and N0.
        GE = E0 + D_Gps(0) : GN = N0 + D_Gps(1) '　ＧＹ座標　二変換
        ' Sources 19, 22 and 23 put MF_Key into their URL, so the key is fetched once if it is
        ' still empty.
        If (GR3D = 19 Or GR3D = 22 Or GR3D = 23) And MF_Key = "" Then Call MapFanKEY()

        ' The code uses the integer part of GX and GY as the tile column and row, and the fraction
        ' (dX, dY) as the offset inside that tile, measured in tile widths.
        GX = lX(GE, Z) : GY = lY(GN, Z)
        dX = GX - Int(GX) : dY = GY - Int(GY)
        ' XY(0) and XY(1) are the first and last column offsets from Int(GX). Example with MapSizX
        ' 800 and dX 0.25: (400-64)\256+1 = 2, so XY(0) is -2. Then (400-192)\256+1 = 1, so XY(1)
        ' is 1. Four columns are drawn, and the last one ends at pixel 848, past the 800-pixel
        ' edge.
        XY(0) = -((MapSizX / 2 - 256 * dX) \ BasL + 1)
        XY(1) = ((MapSizX / 2 - 256 * (1 - dX)) \ BasL + 1)
        ' S_Y and S_X are the first and last row offsets. They are computed the same way from
        ' MapSizY and dY.
        S_Y = -((MapSizY / 2 - 256 * dY) \ BasL + 1)
        S_X = ((MapSizY / 2 - 256 * (1 - dY)) \ BasL + 1)
        ' This call gets the 256-pixel bounds and zoom, since it runs before the 512-pixel
        ' recompute. It runs only when 地番_Type is 1 or 2 and the zoom is above 16.
        If GR3D >= 4 And 地番_Type > 0 And 地番_Type < 3 And Z > 16 Then Call 地番図要求(S_Y, S_X, XY(0), XY(1), Z, GX, GY)

        If GR3D >= 4 And Form2.重ね合わせ.Checked And Z < 19 Then
            Call 地理院要求(S_Y, S_X, XY(0), XY(1), Z, GX, GY)
        End If

        ' A tile at zoom Z-1 covers the same ground as 2 by 2 tiles at Z. Dropping one zoom level
        ' and doubling BasL therefore keeps the on-screen scale. All bounds are recomputed with
        ' the new BasL.
        If GR3D = 23 Or GR3D = 25 Or (GR3D >= 26 And GR3D < 29) Or G4x Then
            BasL = 512
            Z = Z - 1
            GX = lX(GE, Z) : GY = lY(GN, Z)
            dX = GX - Int(GX) : dY = GY - Int(GY)
            XY(0) = -((MapSizX / 2 - BasL * dX) \ BasL + 1)
            XY(1) = ((MapSizX / 2 - BasL * (1 - dX)) \ BasL + 1)
            S_Y = -((MapSizY / 2 - BasL * dY) \ BasL + 1)
            S_X = ((MapSizY / 2 - BasL * (1 - dY)) \ BasL + 1)
        Else
            BasL = 256
        End If
        ' Errors while the URL template is set up are ignored. Inside the loop, errors go to ErrX
        ' instead.
        On Error Resume Next
        ' Each case sets chds(0) to a URL template with {z}, {x} and {y} placeholders ({xyz} for
        ' 14 and 15), sets chds(2) to the extension of the cached file, and usually sets the
        ' attribution label.
        Select Case GR3D
            Case 4
                chds(0) = "https://mt0.google.com/vt/hl=ja&lyrs=m&x={x}&y={y}&z={z}"
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".png"
                Form2.Label17.Text = "地図データ ⓒ" & Year(Now()) & " Google"
                Form2.Label17.ForeColor = Color.Black
            Case 5
                chds(0) = "https://mt1.google.com/vt/hl=ja&lyrs=s&x={x}&y={y}&z={z}"
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".png"
                Form2.Label17.Text = "Imagery ⓒ" & Year(Now()) & " Cnes/Spot Image,DigitalGlobe,Landsat"
                Form2.Label17.ForeColor = Color.White
            Case 6
                chds(0) = "https://mt1.google.com/vt/hl=ja&lyrs=y&x={x}&y={y}&z={z}"
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".png"
                Form2.Label17.Text = "地図データ ⓒ" & Year(Now()) & " Google Imagery ⓒ" & Year(Now()) & " Cnes/Spot Image,DigitalGlobe,Landsat"
                Form2.Label17.ForeColor = Color.White
            Case 7
                chds(0) = "https://mt0.google.com/vt/lyrs=t,r&x={x}&y={y}&z={z}"
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".png"
                Form2.Label17.Text = "地図データ ⓒ" & Year(Now()) & " Google"
                Form2.Label17.ForeColor = Color.Black
            Case 8
                chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/std/{z}/{x}/{y}.png"
                chds(2) = ".png"
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".png"
            Case 9
                If Z >= 12 Then
                    chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/pale/{z}/{x}/{y}.png"
                    chds(2) = ".png"
                Else
                    chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/blank/{z}/{x}/{y}.png"
                    chds(2) = ".png"
                End If
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".png"
            Case 10 '8なし
                chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/relief/{z}/{x}/{y}.png"
                chds(2) = ".png"
                ' An out-of-range zoom returns without drawing anything. The cursor is reset, and
                ' Picture4 and the O_ state are left unchanged.
                If Z > 15 Then Form2.Cursor = Cursors.Default : Exit Sub
                If I_Z < 5 Then
                    chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/demgm_png/{z}/{x}/{y}.png" : chds(2) = ".png"
                End If
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".png"
            Case 11
                chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/seamlessphoto/{z}/{x}/{y}.jpg"
                chds(2) = ".jpg"
                If I_Z > 18 Then Form2.Cursor = Cursors.Default : Exit Sub
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".jpg"
            Case 12
                chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/gazo1/{z}/{x}/{y}.jpg"
                If I_Z > 17 Or I_Z < 13 Then Form2.Cursor = Cursors.Default : Exit Sub
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".jpg"
            Case 13 'URL設定
                ' The template comes from URLForm, and the extension is everything from the last
                ' dot onward. For example, a template ending "{y}.png" gives ".png".
                chds(0) = URLForm.TextBox1.Text
                chds(2) = Mid$(URLForm.TextBox1.Text, InStrRev(URLForm.TextBox1.Text, "."))
                chds(1) = "F" & (GR3D - 4) & "Z"
            Case 14
                ' The single {xyz} placeholder is filled in the loop with BMp of the zoom, column
                ' and row.
                chds(0) = "https://t.ssl.ak.dynamic.tiles.virtualearth.net/comp/ch/{xyz}?mkt=ja-JP&it=G,LC,BX,L,LA&shading=t&og=1368&n=z&o=webp,95&cstl=vb&src=o"
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".png" : chds(3) = "\F" & (GR3D - 4) & "\"
                Form2.Label17.Text = "ⓒ" & Year(Now()) & " Microsoft"
                Form2.Label17.ForeColor = Color.Black
                Form2.Label17.Visible = True
                chds(2) = ".png"
            Case 15
                chds(0) = "https://t.ssl.ak.tiles.virtualearth.net/tiles/a{xyz}.jpeg?g=10273&n=z&src=o"
                chds(1) = "F" & (GR3D - 4) & "Z" : chds(2) = ".jpg" : chds(3) = "\F" & (GR3D - 4) & "\"
                Form2.Label17.Text = "ⓒ" & Year(Now()) & " Microsoft"
                Form2.Label17.ForeColor = Color.Black
                Form2.Label17.Visible = True
                chds(2) = ".jpg"
            Case 16
                chds(0) = "https://tile.openstreetmap.org/{z}/{x}/{y}.png"
                chds(2) = ".png"
                chds(2) = ".png"
                Form2.Label17.Text = "OpenStreeMap"
            Case 17
                chds(0) = "https://a.tile-cyclosm.openstreetmap.fr/cyclosm/{z}/{x}/{y}.png"
                chds(2) = ".png"
                Form2.Label17.Text = "OpenStreeMap"
            Case 18
                chds(0) = "https://tile-b.openstreetmap.fr/hot/{z}/{x}/{y}.png"
                chds(2) = ".png"
                Form2.Label17.Text = "OpenStreeMap"
            Case 19
                chds(0) = "https://api-map-pre.mapfan.com/v1/map?key={key}&tilematrix=EPSG:3857:{z}&tilerow={y}&tilecol={x}&mapstyle=std_sp&logo=off&lang=ja&resolution=1&bldgname=off"
                chds(1) = "?mapstyle=std_sp&logo=off&lang=ja&resolution=1&bldgname=off"
                chds(0) = Replace(chds(0), "{key}", MF_Key)
                Form2.Label17.Text = "© GeoTechnologies, Inc"
                chds(2) = ".png"
            Case 20 '石狩中部図
                ' One of two layers is chosen by comparing the unshifted position with fixed
                ' bounds. Tiles are fetched only for zoom 12 to 18.
                If E0 > 141.982 Or N0 > 42.78 Then
                    chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsuma_0906do/{z}/{x}/{y}.png"
                    chds(1) = ".png"
                Else
                    chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumachiku_0906do/{z}/{x}/{y}.png"
                    chds(1) = ".png"
                End If
                chds(2) = ".png" : chds(3) = "\F16\"
                If I_Z > 18 Or I_Z < 12 Then Form2.Cursor = Cursors.Default : Exit Sub
            Case 21 '  厚真近郊図
                ' One of three layers is chosen: the first if the position lies inside a box,
                ' otherwise by longitude alone.
                If E0 > 141.778 And E0 < 141.994 And N0 > 42.717 And N0 < 42.95 Then
                    chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_abira_0911do/{z}/{x}/{y}.png"
                    chds(1) = ".png"
                Else
                    If E0 < 141.8 Then
                        chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumaseibu_0911do/{z}/{x}/{y}.png"
                        chds(1) = ".png"
                    Else
                        chds(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumatoubu_0911do/{z}/{x}/{y}.png"
                        chds(1) = ".png"
                    End If
                End If
                chds(2) = ".png"
                If I_Z > 18 Or I_Z < 12 Then Form2.Cursor = Cursors.Default : Exit Sub
            Case 22 '　mapfan グレー地図　背景図
                chds(0) = "https://api-map-pre.mapfan.com/v1/map?key={key}&tilematrix=EPSG:3857:{z}&tilerow={y}&tilecol={x}&mapstyle=gray_sp&logo=off&lang=ja&resolution=1&bldgname=off"
                chds(0) = Replace(chds(0), "{key}", MF_Key)
                Form2.Label17.Text = "© GeoTechnologies, Inc"
                chds(2) = ".png"
            Case 23 '　mapfan グレー地図(ラベル来)　背景図
                chds(0) = "https://api-map-pre.mapfan.com/v1/map?key={key}&tilematrix=EPSG:3857:{z}&tilerow={y}&tilecol={x}&target=1&mapstyle=gray_sp&logo=off&lang=ja&resolution=2&bldgname=off"
                chds(0) = Replace(chds(0), "{key}", MF_Key)
                Form2.Label17.Text = "© GeoTechnologies, Inc"
                chds(2) = ".png"
            Case 24
                chds(0) = "https://cm01.mapion.co.jp/m2/tile/" : chds(1) = ".png?usr=atlas_org&v=2.5"
                Form2.Label17.Text = "©ONE COMPATH 地図データ© GeoTechnologies, Inc"
                chds(2) = ".png"
            Case 25 '"Yahoo"
                chds(0) = "https://api.mapbox.com/styles/v1/yahoojapan/ck3pijduy0lzd1cnsblbvqs96/tiles/{z}/{x}/{y}?access_token=YOUR_MAPBOX_ACCESS_TOKEN"
                Form2.Label17.Text = "©Mapbox©OpenStreeMap©Yahoo Japan"
                chds(2) = ".png"
            Case 26 '"Yahoo2"
                chds(0) = "https://api.mapbox.com/styles/v1/yahoojapan/ckhy7sjk1047z19p45gi6pzzd/tiles/{z}/{x}/{y}?access_token=YOUR_MAPBOX_ACCESS_TOKEN"
                Form2.Label17.Text = "©Mapbox ©OpenStreeMap ©Yahoo Japan"
                chds(2) = ".png"
            Case 27 '"Yahoo2"
                chds(0) = "https://api.mapbox.com/styles/v1/yahoojapan/ckqrzgkpu679g18l36h484cih/tiles/{z}/{x}/{y}?access_token=YOUR_MAPBOX_ACCESS_TOKEN"
                Form2.Label17.Text = "©Mapbox ©OpenStreeMap ©Yahoo Japan"
                chds(2) = ".png"
            Case 28 '"Yahoo3"
                chds(0) = "https://api.mapbox.com/styles/v1/yahoojapan/ck7wr02yp09dr1jokvgfbsz7g/tiles/{z}/{x}/{y}?access_token=YOUR_MAPBOX_ACCESS_TOKEN"
                Form2.Label17.Text = "©Mapbox ©OpenStreeMap ©Yahoo Japan"
                chds(2) = ".png"
            Case 29
                chds(0) = "https://api.mapbox.com/v4/mapbox.satellite,yahoojapan.maxar,yahoojapan.maxar-15,yahoojapan.maxar-15-detail/{z}/{x}/{y}.webp?sku=101LjVFZ5jF6n&access_token=YOUR_MAPBOX_ACCESS_TOKEN"
                chds(2) = ".png"
                Form2.Label17.Text = "Imagery ⓒ" & Year(Now()) & " Cnes/Spot Image,DigitalGlobe,Landsat"
                Form2.Label17.ForeColor = Color.White
            Case 30
                chds(0) = "https://khms2.google.com/kh/v=910?x={x}&y={y}&z={z}"
                chds(2) = ".png"
                Form2.Label17.Text = "Imagery ⓒ" & Year(Now()) & " Cnes/Spot Image,DigitalGlobe,Landsat"
                Form2.Label17.ForeColor = Color.White
            ' Any GR3D value without a case returns without drawing.
            Case Else : Form2.Cursor = Cursors.Default : Exit Sub
        End Select
        ' This overrides whatever chds(1) a case set.
        chds(1) = "F" & (GR3D - 4) & "Z"
        '   タイルが小数点があるとき、ｘ.5のときは2つ表示される
        Form2.Picture4.Image = Pic.BackgroundImage
        ' Picture4 starts from Pic's background image and is sized to the map area, so tiles drawn
        ' next land on top of that background.
        Form2.Picture4.Height = MapSizY : Form2.Picture4.Width = MapSizX
        Dim S4 As Graphics = Form2.AutoGraphics(Form2.Picture4)
        If Form2.Frame18.Visible = True Then
            ' While Frame18 is shown, DyIn and DxIn are turned into pixel shifts using Ypc, Xpc
            ' and 111.11 per degree, scaled by the cosine of MyN for east-west. The sign of BcDx
            ' is flipped. Every tile position subtracts these shifts. When Frame18 is hidden, the
            ' previous BcDx and BcDy stay in effect.
            BcDy = Val(Form2.DyIn.Text) / (Ypc * 111.11) / 1000 : BcDx = Val(Form2.DxIn.Text) / (Xpc * 111.11 * Cos(MyN * π / 180)) / -1000
        End If
        FNo = (FNo + 1) Mod 10
        For i As Short = XY(0) To XY(1)
            For j As Short = S_Y To S_X
                ' The cache name follows the pattern "\F{GR3D-4}Z{zoom}X{column}Y{row}{ext}". For
                ' example, GR3D 16, Z 15, tile 29100 and 12900 gives "\F12Z15X29100Y12900.png".
                D_File = "\F" & (GR3D - 4) & "Z" & Z & "X" & Int(GX) + i & "Y" & Int(GY) + j & chds(2)
                ' From here on, a failing statement jumps to ErrX. ErrX waits 200 ms (except for
                ' source 29) and then continues with the next statement.
                On Error GoTo ErrX
                ' A missing tile gets a one-second wait and a second check before any download. A
                ' file that appears meanwhile is used as it is.
                If Not File.Exists(MyDir & D_File) Then Call Form2.TimLoop(1000)
                If Not File.Exists(MyDir & D_File) Then
                    ' Source 29 is never downloaded here. A missing tile is only counted and then
                    ' skipped when drawn.
                    If GR3D = 29 Then GoTo sk0
                    If G4x Then
                        ' In G4x mode, MDS2.exe is given the cache name rather than a URL, and the
                        ' code waits up to 1.2 s for it.
                        Shell(My.Application.Info.DirectoryPath & "\MDS2.exe F" & (GR3D - 4) & "Z" & Z & "X" & Int(GX) + i & "Y" & Int(GY) + j, AppWinStyle.MinimizedNoFocus, True, 1200)
                        ' And binds tighter than Or here. A tile is queued for copying if it is
                        ' north of the MapY limit while 全社外 is below 1, or whenever Z is below 10.
                        ' The copy commands build up in NasUp_Dt for the batch file at the end.
                        If MapY(Int(GY) + j, Z) > 41.3 And 全社外 < 1 Or Z < 10 Then
                            NasUp_Dt = NasUp_Dt & "copy " & MyDir & D_File & " \\fileserver.example\pub\llsmap\BMap\ /y" & vbCrLf
                        End If
                    Else
                        If GR3D = 14 Or GR3D = 15 Then
                            SStr = Replace(chds(0), "{xyz}", BMp(Int(Z), (Int(GX) + i), (Int(GY) + j)))
                        Else
                            SStr = Replace(chds(0), "{z}", Z)
                            SStr = Replace(SStr, "{x}", Int(GX) + i)
                            SStr = Replace(SStr, "{y}", Int(GY) + j)
                        End If
                        ' MDS1 hands the URL and target path to MDS.exe. Otherwise curl is used.
                        ' Without a proxy, curl runs hidden and is not waited for. With a proxy,
                        ' -k and ProxyN are appended and the code waits up to 1 s.
                        If MDS1 Then
                            Shell(My.Application.Info.DirectoryPath & "\MDS.exe " & SStr & " " & MyDir & D_File, AppWinStyle.MinimizedNoFocus, True, 1000)
                        Else
                            If ProxyN = "" Then
                                Shell("curl -o """ & SysPas(MyDir & D_File) & """ " & CurlUrlArg(SStr), AppWinStyle.Hide)
                            Else
                                Shell("curl " & CurlUrlArg(SStr) & " -k " & "-o """ & SysPas(MyDir & D_File) & """" & ProxyN, AppWinStyle.MinimizedNoFocus, True, 1000)
                            End If
                        End If
                    End If
sk0:
                    ' cx(1) counts tiles requested this call, and cx(0) counts all tiles visited.
                    ' LB5 shows both at the end.
                    cx(1) += 1
                Else
                    ' An existing file smaller than 1200 bytes in G4x mode, or 100 bytes
                    ' otherwise, is treated as a failed download and fetched again over itself.
                    ' Source 29 is exempt.
                    If (G4x And FileLen(MyDir & D_File) < 1200) Or (Not G4x And FileLen(MyDir & D_File) < 100 And Not GR3D = 29) Then
                        If G4x Then
                            Shell(My.Application.Info.DirectoryPath & "\MDS2.exe F" & (GR3D - 4) & "Z" & Z & "X" & Int(GX) + i & "Y" & Int(GY) + j, AppWinStyle.MinimizedNoFocus, True, 500)
                            If MapY(Int(GY) + j, Z) > 41.3 And 全社外 < 1 OrElse Z < 10 Then
                                NasUp_Dt = NasUp_Dt & "copy " & MyDir & D_File & " \\fileserver.example\pub\llsmap\BMap\ /y" & vbCrLf
                            End If
                        Else
                            If GR3D = 14 Or GR3D = 15 Then
                                SStr = Replace(chds(0), "{xyz}", BMp(Int(Z), (Int(GX) + i), (Int(GY) + j)))
                            Else
                                SStr = Replace(chds(0), "{z}", Z)
                                SStr = Replace(SStr, "{x}", Int(GX) + i)
                                SStr = Replace(SStr, "{y}", Int(GY) + j)
                            End If
                            If MDS1 Then
                                Shell(My.Application.Info.DirectoryPath & "\MDS.exe " & SStr & " " & MyDir & D_File, AppWinStyle.MinimizedNoFocus, True, 1000)
                            Else
                                If ProxyN = "" Then
                                    Shell("curl -o """ & SysPas(MyDir & D_File) & """ " & CurlUrlArg(SStr), AppWinStyle.Hide, False)
                                Else
                                    Shell("curl " & CurlUrlArg(SStr) & " -k " & "-o """ & SysPas(MyDir & D_File) & """" & ProxyN, AppWinStyle.Hide, True, 1000)
                                End If
                            End If
                        End If
                        cx(1) += 1
                    End If
                End If
                cx(0) += 1

                ' Downloads that were not waited for may still be writing. An absent file gets 500
                ' ms more, and CreateImage gets one retry after another 100 ms. If the image is
                ' still Nothing, the tile is skipped.
                If Not File.Exists(MyDir & D_File) And Not GR3D = 29 Then Call Form2.TimLoop(500)
                FP1 = CreateImage(MyDir & D_File)
                If FP1 Is Nothing Then Call Form2.TimLoop(100) : FP1 = CreateImage(MyDir & D_File)
                If FP1 IsNot Nothing Then
                    ' The tile is drawn at its own size, offset from the centre by i tiles minus
                    ' the in-tile fraction. With MapSizX 800, i = -2, dX 0.25 and BasL 256, x =
                    ' 400 - 512 - 64 = -176.
                    S4.DrawImage(FP1, New Rectangle(New Point((MapSizX / 2 + i * BasL - dX * BasL - BcDx), (MapSizY / 2 + j * BasL - dY * BasL - BcDy)), FP1.Size))
                    ' Disposing each tile right away releases the cached file before the next one
                    ' is read.
                    FP1.Dispose() : FP1 = Nothing
                End If
            Next
        Next
        S4.Dispose()
        ' Picture1's background is cleared unless the Frame18 shift panel is showing.
        If Form2.Frame18.Visible = False Then Form2.Picture1.BackgroundImage = Nothing
        Form2.Panel1.BackgroundImage = Form2.Picture4.Image
        ' The source, zoom (possibly lowered) and tile range actually drawn are stored in O_G3D,
        ' O_z, O_x and O_Y.
        Pic.Refresh() : O_G3D = GR3D : O_z = Z
        O_x(0) = Int(GX) + XY(0) : O_x(1) = Int(GX) + XY(1) : O_Y(0) = Int(GY) + S_Y : O_Y(1) = Int(GY) + S_X
        S4.Dispose()
        Form2.Cursor = Cursors.Default
        Form2.LB5.Text = cx(1) & "/" & cx(0) & " " & Format((Timer - cxT), "#0.000s")
        System.Windows.Forms.Application.DoEvents()
        ' The batch file is written only if copy commands were queued, 全社外 is below 1, and either
        ' GR3D is above 7 or GmapDL is not 1. It runs hidden and deletes itself as its last
        ' command.
        If Len(NasUp_Dt) > 11 And 全社外 < 1 And (GR3D > 7 Or Not GmapDL = 1) Then
            FileOpen(50, MyDir & "\Nsa_Up" & FNo & ".bat", OpenMode.Output) : Print(50, NasUp_Dt) : Print(50, "del " & MyDir & "\Nsa_Up" & FNo & ".bat" & vbCrLf) : FileClose(50)
            Shell(MyDir & "\Nsa_Up" & FNo & ".bat", AppWinStyle.Hide)
        End If
        ' The copy list is cleared whether or not it was written, so the next call starts empty.
        NasUp_Dt = ""
        If Form2.DroMap.Checked = True Then If GR3D >= 4 Then Call Drone.readDroneMap2(Form2.Picture1, MxE, MyN, Sizu + 7)
        If Form2.地図更新ToolStripMenuItem.Checked Then
            ' g counts draws while 地図更新 is checked. On the fourth draw g reaches 4, the option is
            ' unchecked and g goes back to 0.
            g = g + 1 : If g > 3 Then Form2.地図更新ToolStripMenuItem.Checked = False : g = 0
        Else
            g = 0
        End If
        Exit Sub

        '表示倍率
        '6: 1:147,513,587.6
        '7: 1:73,756,793.8
        '8: 1:36,878,396.9
        '9: 1:18,439,198.4
        '10: 1:9,219,599.2
        '11: 1:4,609,799.6
        '12: 1:2,304,899.8
        '13: 1:1,152,449.9
        '14: 1:576,224.9
        '15: 1:288,112.4
        '16: 1:144,056.2
        '17: 1:72,028.1
        '18: 1:36,014.0
        '19: 1:18,007.0
ErrX:
        ' Entered from any failing statement in the tile loop. After a short wait, Resume Next
        ' carries on with the statement after the one that failed.
        If GR3D <> 29 Then Call Form2.TimLoop(200)
        Resume Next
        B_Gdata = GetWebFile(SStr)
        If UBound(B_Gdata) > 100 Then
            FileOpen(57, MyDir & D_File, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
            Call FilePut(57, B_Gdata)
            FileClose(57)
            FP1 = CreateImage(MyDir & D_File)
            cx(1) += 1
        End If
        Resume
    End Sub

    ''' <summary>
    ''' Wraps a URL as one double-quoted argument for the curl command line. Embedded quotes become
    ''' %22, so they cannot close the argument early.
    ''' </summary>
    Private Function CurlUrlArg(ByVal url As String) As String
        Dim u As String = Replace(url, Chr(34), "%22")
        Dim n As Integer = u.Length - u.TrimEnd("\"c).Length
        Return Chr(34) & u & New String("\"c, n) & Chr(34)
    End Function
End Module
