Imports System.IO

Partial Module Module1
    ''' <summary>
    ''' Finds the tiles around a point at zoom Z, picks the URL template and local file naming for
    ''' map type GR3D, and then fetches the tiles that are missing. Missing tiles are either copied
    ''' from a shared server through batch files, or downloaded with curl or the MDS/MDS2 helpers,
    ''' one screen column at a time. The sub does nothing unless one of the two Form2 menu items is
    ''' checked. Elapsed time is written to Form2.LB5 at each stage.
    ''' </summary>
    Sub B_GIS(ByRef E0 As Double, ByRef N0 As Double, ByVal Z As Int16)
        If Not Form2.地図マルチダウンロード.Checked And Not Form2.地図更新ToolStripMenuItem.Checked Then Exit Sub
        Dim StrW(3) As String
        Dim URL As String, X As Int16, Y As Int16
        Dim RmY(1) As Int16, RmX(1) As Int16, PFNM2$
        ' ReDim without Preserve gives a fresh cx on every call, so the per-tile increments of
        ' cx(1) below start over on each call.
        ReDim cx(2)
        G4x = False
        Dim cX0 As Double, Cy0 As Double, WX As Double, WY As Double, XR As Double, Yr As Double, PFNM3$
        Dim LNo As Boolean, PFNM4 As String, BatFNm As String, kbn As Boolean, ZM1 As Int16
        Dim MDSP0 As Boolean
        Dim ZMS As Int16 = Z
        ' cxT marks the start time; every LB5 message shows Timer - cxT, formatted to
        ' milliseconds.
        cxT = Timer

        ' The D_Gps offset moves the point used for tile lookup, but cases 20 and 21 below still
        ' test the raw E0/N0.
        cX0 = E0 + D_Gps(0)
        Cy0 = N0 + D_Gps(1)

        ' G4x is True when 全社外 < 1 or the command line contains "K", except for type 13. It
        ' selects the first download branch further down.
        If ((全社外 < 1) Or (InStr(CommandL, "K") > 0)) And (GR3D <> 13) Then G4x = True '新LLs外部専用
        kbn = ((GR3D = 23) Or ((GR3D >= 25) And (GR3D < 29)))
        ' For these types the zoom is lowered by one and tiles are treated as 512 px. A tile at
        ' Z-1 spans the same ground as 2×2 tiles at Z, so the screen scale is unchanged.
        If kbn Or G4x Then
            Z = Z - 1
            ZM1 = 512
        Else
            ZM1 = 256
        End If
        XR = Google.lX(cX0, Z)
        Yr = Google.lY(Cy0, Z)
        ' The integer part of XR/Yr is used as the centre tile's column/row. WX/WY are the
        ' fractional position inside that tile, from 0 up to just below 1.
        WX = XR - Int(XR)
        WY = Yr - Int(Yr)
        ' RmX and RmY give the tile offsets from the centre tile needed to cover half the map each
        ' way, plus one tile. Example: MapSizX=1000, ZM1=256, WX=0.25 gives RmX(0) =
        ' -((500-64)\256+1) = -2 and RmX(1) = (500-192)\256+1 = 2, so five columns.
        RmX(0) = -(((MapSizX / 2 - ZM1 * WX) \ ZM1) + 1)
        RmX(1) = (((MapSizX / 2 - ZM1 * (1 - WX)) \ ZM1) + 1)
        RmY(0) = -(((MapSizY / 2 - ZM1 * WY) \ ZM1) + 1)
        RmY(1) = (((MapSizY / 2 - ZM1 * (1 - WY)) \ ZM1) + 1)
        ' MF_Key is fetched only while it is still empty, and only for the types whose templates
        ' contain {key}.
        If ((GR3D = 19) Or (GR3D = 22) Or (GR3D = 23)) And (MF_Key = "") Then MapFanKEY()
        ' And binds tighter than Or, so this reads as (types 4–7 with GmapDL >= 1) Or type 29. In
        ' that case the update option is unchecked and greyed out.
        If (GR3D >= 4) And (GR3D <= 7) And (GmapDL >= 1) Or (GR3D = 29) Then
            Form2.地図更新ToolStripMenuItem.Checked = False
            Form2.地図更新ToolStripMenuItem.Enabled = False
        Else
            Form2.地図更新ToolStripMenuItem.Enabled = True
        End If
        ' Each case sets four strings. StrW(0) is the URL template with {z}/{x}/{y} or {xyz}.
        ' StrW(1) is the local name prefix "F<GR3D-4>Z". StrW(2) is the extension. StrW(3) is the
        ' subfolder on the shared server. Example: GR3D=8, Z=15, tile 29100/12900 is stored as
        ' F4Z15X29100Y12900.png in MyDir.
        Select Case GR3D
            Case 4
                StrW(0) = "https://mt0.google.com/vt/hl=ja&lyrs=m&x={x}&y={y}&z={z}"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 5
                StrW(0) = "https://mt1.google.com/vt/hl=ja&lyrs=s&x={x}&y={y}&z={z}"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 6
                StrW(0) = "https://mt1.google.com/vt/hl=ja&lyrs=y&x={x}&y={y}&z={z}"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 7
                StrW(0) = "https://mt0.google.com/vt/lyrs=t,r&x={x}&y={y}&z={z}"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 8
                StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/std/{z}/{x}/{y}.png"
                StrW(2) = ".png"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F4\"
            Case 9
                ' Zoom limits in these cases test ZMS, the zoom as passed in, not the Z already
                ' lowered for 512 px types.
                If ZMS >= 12 Then
                    StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/pale/{z}/{x}/{y}.png"
                    StrW(2) = ".png"
                Else
                    StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/blank/{z}/{x}/{y}.png"
                    StrW(2) = ".png"
                End If
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F5\"
            Case 10
                StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/relief/{z}/{x}/{y}.png"
                StrW(2) = ".png"
                ' Type 10 leaves the sub above zoom 15 and uses a different template below zoom 5.
                If ZMS > 15 Then Exit Sub
                If ZMS < 5 Then
                    StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/demgm_png/{z}/{x}/{y}.png"
                    StrW(2) = ".png"
                End If
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F6\"
            Case 11
                StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/seamlessphoto/{z}/{x}/{y}.jpg"
                StrW(2) = ".jpg"
                If ZMS > 18 Then Exit Sub
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".jpg"
                StrW(3) = "\F7\"
            Case 12
                StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/gazo1/{z}/{x}/{y}.jpg"
                If (ZMS > 17) Or (ZMS < 13) Then Exit Sub
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".jpg"
                StrW(3) = "\F8\"
            ' Type 13 takes its template from URLForm. Its extension is everything from the last
            ' "." on, and StrW(3) is empty, so the shared server path has no subfolder.
            Case 13
                StrW(0) = URLForm.TextBox1.Text
                StrW(2) = Mid(URLForm.TextBox1.Text, InStrRev(URLForm.TextBox1.Text, "."))
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(3) = ""
            ' Types 14 and 15 use a single {xyz} placeholder, which is filled with BMp(Z, x, y) in
            ' the non-G4x branch.
            Case 14
                LNo = True
                StrW(0) = "https://t.ssl.ak.dynamic.tiles.virtualearth.net/comp/ch/{xyz}?mkt=ja-JP&it=G,LC,BX,L,LA&shading=t&og=1368&n=z&o=webp,95&cstl=vb&src=o"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 15
                LNo = True
                StrW(0) = "https://t.ssl.ak.tiles.virtualearth.net/tiles/a{xyz}.jpeg?g=10273&n=z&src=o"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".jpg"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 16
                StrW(0) = "https://tile.openstreetmap.org/{z}/{x}/{y}.png"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"

            Case 17
                StrW(0) = "https://a.tile-cyclosm.openstreetmap.fr/cyclosm/{z}/{x}/{y}.png"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 18
                StrW(0) = "https://tile-b.openstreetmap.fr/hot/{z}/{x}/{y}.png"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 19
                LNo = True
                StrW(0) = "https://api-map-pre.mapfan.com/v1/map?key={key}&tilematrix=EPSG:3857:{z}&tilerow={y}&tilecol={x}&mapstyle=std_sp&logo=off&lang=ja&resolution=1&bldgname=off"
                StrW(1) = "?mapstyle=std_sp&logo=off&lang=ja&resolution=1&bldgname=off"
                StrW(0) = Replace(StrW(0), "{key}", MF_Key)
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 20
                LNo = True
                ' Types 20 and 21 choose one of several templates by longitude/latitude bounds on
                ' the uncorrected E0/N0. They still set the strings before leaving the sub when
                ' the zoom is outside 12–18.
                If (E0 > 141.982) Or (N0 > 42.78) Then
                    StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsuma_0906do/{z}/{x}/{y}.png"
                    StrW(1) = ".png"
                Else
                    StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumachiku_0906do/{z}/{x}/{y}.png"
                    StrW(1) = ".png"
                End If

                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F16\"
                If (ZMS > 18) Or (ZMS < 12) Then Exit Sub
            Case 21
                LNo = True
                If (E0 > 141.778) And (E0 < 141.994) And (N0 > 42.717) And (N0 < 42.95) Then
                    StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_abira_0911do/{z}/{x}/{y}.png"
                    StrW(1) = ".png"
                ElseIf (E0 < 141.8) Then
                    StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumaseibu_0911do/{z}/{x}/{y}.png"
                    StrW(1) = ".png"
                Else
                    StrW(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumatoubu_0911do/{z}/{x}/{y}.png"
                    StrW(1) = ".png"
                End If
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F17\"
                If (ZMS > 18) Or (ZMS < 12) Then Exit Sub
            Case 22
                LNo = True
                StrW(0) = "https://api-map-pre.mapfan.com/v1/map?key={key}&tilematrix=EPSG:3857:{z}&tilerow={y}&tilecol={x}&mapstyle=gray_sp&logo=off&lang=ja&resolution=1&bldgname=off"
                StrW(0) = Replace(StrW(0), "{key}", MF_Key)
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 23
                LNo = True
                StrW(0) = "https://api-map-pre.mapfan.com/v1/map?key={key}&tilematrix=EPSG:3857:{z}&tilerow={y}&tilecol={x}&target=1&mapstyle=gray_sp&logo=off&lang=ja&resolution=2&bldgname=off"
                StrW(0) = Replace(StrW(0), "{key}", MF_Key)
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 24
                LNo = True
                StrW(0) = "https://cm01.mapion.co.jp/m2/tile/{z}/{x}/{y}.png?usr=atlas_org"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 25
                StrW(0) = "https://api.mapbox.com/styles/v1/yahoojapan/ck3pijduy0lzd1cnsblbvqs96/tiles/{z}/{x}/{y}?access_token=YOUR_MAPBOX_ACCESS_TOKEN"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 26
                StrW(0) = "https://api.mapbox.com/styles/v1/yahoojapan/ckhy7sjk1047z19p45gi6pzzd/tiles/{z}/{x}/{y}?access_token=YOUR_MAPBOX_ACCESS_TOKEN"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 27
                StrW(0) = "https://api.mapbox.com/styles/v1/yahoojapan/ckqrzgkpu679g18l36h484cih/tiles/{z}/{x}/{y}?access_token=YOUR_MAPBOX_ACCESS_TOKEN"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 28
                StrW(0) = "https://api.mapbox.com/styles/v1/yahoojapan/ck7wr02yp09dr1jokvgfbsz7g/tiles/{z}/{x}/{y}?access_token=YOUR_MAPBOX_ACCESS_TOKEN"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 29
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
            Case 30
                StrW(0) = "https://khms2.google.com/kh/v=910?x={x}&y={y}&z={z}"
                StrW(1) = "F" & GR3D - 4 & "Z"
                StrW(2) = ".png"
                StrW(3) = "\F" & GR3D - 4 & "\"
        End Select
        ' These four bounds form a tile box for zoom Z. Column must be above XX1 and below XX2,
        ' and row above YY1 and below YY2, because the comparisons are strict. Rows grow
        ' southward, so latitude 46 gives the smaller row. Only downloaded tiles inside this box
        ' get a copy command to the shared folder.
        Dim XX1 As Int32 = Int(Google.lX(139, Z))
        Dim XX2 As Int32 = Int(Google.lX(146, Z)) + 1
        Dim YY1 As Int32 = Int(Google.lY(46, Z)) - 1
        Dim YY2 As Int32 = Int(Google.lY(40, Z))

        ' This branch pre-copies tiles from the shared server. For each column it writes
        ' Nsa_Du<X>.bat, with X possibly negative as in Nsa_Du-2.bat, containing a copy for every
        ' tile missing locally. Each batch ends by deleting itself, so a batch file that still
        ' exists means that copy is still running.
        If (全社外 <= -1) And (Not Form2.地図更新ToolStripMenuItem.Checked) And ((GR3D > 7) Or (GmapDL = 0)) Then '共有サーバー
            PFNM2 = MyDir & "\" & StrW(1) & Z & "X" & Int(XR) + RmX(0) & "Y" & Int(Yr) + RmY(0) & StrW(2)
            For X = RmX(0) To RmX(1)
                ' NasUp_Dt is reset for each column, so each batch holds only that column's
                ' missing tiles. A column with nothing missing writes no batch.
                NasUp_Dt = ""
                For Y = RmY(0) To RmY(1)
                    PFNM3 = MyDir & "\" & StrW(1) & Z & "X" & Int(XR) + X & "Y" & Int(Yr) + Y & StrW(2)
                    PFNM4$ = "\\10.127.252.69\map" & StrW(3) & "Z" & Z & "\X" & Int(XR) + X & "\" & Int(Yr) + Y & StrW(2)
                    If Not File.Exists(PFNM3) Then NasUp_Dt = NasUp_Dt & "copy " & PFNM4$ & " " & PFNM3 & " /y" & vbCrLf
                Next
                If (NasUp_Dt <> "") Then
                    NasUp_Dt = "@echo off" & vbCrLf & NasUp_Dt
                    FileOpen(50, MyDir & "\Nsa_Du" & X & ".bat", OpenMode.Output)
                    Print(50, NasUp_Dt)
                    Print(50, "del " & MyDir & "\Nsa_Du" & X & ".bat" & vbCrLf)
                    FileClose(50)
                    If X = RmX(1) Then
                        ' The last column's batch is run with Wait=True and a 10000 ms limit.
                        ' Earlier columns start without waiting, and BatFNm keeps the name of the
                        ' most recent one started that way.
                        Shell((MyDir & "\Nsa_Du" & X & ".bat"), vbMinimizedNoFocus, True, 10000)
                        BatFNm$ = ""
                    Else
                        Shell((MyDir & "\Nsa_Du" & X & ".bat"), vbMinimizedNoFocus, False)
                        BatFNm$ = MyDir & "\Nsa_Du" & X & ".bat"
                    End If
                End If
            Next
            Form2.LB5.Text = " T0 /--   " & Format(Timer - cxT, "#0.000s")
            Form2.TimLoop(1000)
            ' An empty BatFNm means the last column's batch was waited on, or no earlier column
            ' needed a batch, so the polling is skipped.
            If (BatFNm$ = "") Then GoTo 1000
            ' The polling checks the remembered batch once per TimLoop(1000) and stops as soon as
            ' that batch has deleted itself. Types above 8 below zoom 18 get one extra second at
            ' the T01 stage.
            If (Dir(BatFNm$, vbNormal) <> "") Then
                Form2.LB5.Text = " T00/--   " & Format(Timer - cxT, "#0.000s")
                Form2.TimLoop(1000)
                If (Dir(BatFNm$, vbNormal) <> "") Then
                    Debug.Print("T01")
                    Form2.LB5.Text = " T01/--   " & Format(Timer - cxT, "#0.000s")
                    Application.DoEvents()
                    If (GR3D > 8) And (Z < 18) Then
                        Form2.TimLoop(1000)
                        Form2.LB5.Text = " T02/--   " & Format(Timer - cxT, "#0.000s")
                        Application.DoEvents()
                    End If
                    GoTo 1000
                End If
            End If
            If (Dir(BatFNm$, vbNormal) <> "") Then
                Form2.TimLoop(1000)
                Debug.Print("T1")
                Form2.LB5.Text = " T1 /--   " & Format(Timer - cxT, "#0.000s")
            Else
                GoTo 1000
            End If
            If (Dir(BatFNm$, vbNormal) <> "") Then
                Form2.TimLoop(1000)
                Debug.Print("T2")
                Form2.LB5.Text = " T2 /--   " & Format(Timer - cxT, "#0.000s")
            Else
                GoTo 1000
            End If
            If (Dir(BatFNm$, vbNormal) <> "") Then
                Form2.TimLoop(1000)
                Debug.Print("T3")
                Form2.LB5.Text = " T2 /--   " & Format(Timer - cxT, "#0.000s")
            Else
            End If
1000:
            ' Label 1000 is where every exit from the polling meets.
            Form2.LB5.Text = " -- /--   " & Format(Timer - cxT, "#0.000s")
        End If

        '地図更新処理
        NasUp_Dt = "@echo off" & vbCrLf
        ' From here on NasUp_Dt collects copy commands under an "@echo off" header. NasUp_Dt and
        ' LstFNm are not locals, so their values remain after the sub returns.
        LNo = True
        ' LstFNm holds the last tile file queued. It is cleared once the last column's helper has
        ' been run with waiting.
        LstFNm = ""
        ' G4x branch: a tile is fetched when its file is missing or the update option is checked.
        ' Existing files under 1200 bytes are deleted and fetched again.
        If G4x Then '新LLs外部専用
            For X = RmX(0) To RmX(1)
                PFNM3 = ""
                For Y = RmY(0) To RmY(1)
                    PFNM2 = MyDir & "\" & StrW(1) & Z & "X" & Int(XR) + X & "Y" & Int(Yr) + Y & StrW(2)
                    ' By De Morgan this is: file missing, or update checked.
                    If Not (File.Exists(PFNM2) And Not Form2.地図更新ToolStripMenuItem.Checked) Then
                        ' With MDS1 set, or for types outside kbn, only base names without
                        ' extension are gathered for MDS2.exe. Otherwise curl runs directly with
                        ' the filled template.
                        If MDS1 Or (Not kbn) Then
                            PFNM3 = PFNM3 & " " & StrW(1) & Z & "X" & Int(XR) + X & "Y" & Int(Yr) + Y
                        Else
                            URL = Replace(StrW(0), "{z}", Z)
                            URL = Replace(URL, "{x}", Int(XR) + X)
                            URL = Replace(URL, "{y}", Int(Yr) + Y)
                            If (ProxyN = "") Then
                                ' Only the very last tile of the grid waits, for up to 2000 ms.
                                ' Every other curl is started and left to run. ProxyN is appended
                                ' after the output path, and -k disables certificate checks.
                                Shell("curl -o """ & PFNM2 & """ " & URL, vbHide, ((X = RmX(1)) And (Y = RmY(1))), 2000)
                            Else
                                Shell("curl " & """" & URL & """ -k -o """ & PFNM2 & """" & ProxyN, vbHide, ((X = RmX(1)) And (Y = RmY(1))), 2000) '地理院タイルパブリックのプロキシ証明書回避
                            End If
                        End If
                        cx(1) = cx(1) + 1
                        If Int(XR) + X > XX1 And Int(XR) + X < XX2 And Int(Yr) + Y > YY1 And Int(Yr) + Y < YY2 Then
                            If (GR3D > 7) Or (GmapDL <> 1) Then NasUp_Dt = NasUp_Dt & "copy " & PFNM2 & " \\files.example\pub\llsmap\BMap\ /y" + vbCrLf
                        End If
                        LstFNm = PFNM2
                    Else
                        ' Example: a 900-byte cached tile falls below 1200 and is deleted. On
                        ' Error Resume Next keeps a failed Kill from stopping the sub. The tile is
                        ' then queued or downloaded like a missing one, but curl here never waits.
                        If FileLen(PFNM2) < 1200 Then
                            On Error Resume Next
                            Kill(PFNM2)
                            On Error GoTo 0
                            If MDS1 Or (Not kbn) Then
                                PFNM3 = PFNM3 & " " & StrW(1) & Z & "X" & Int(XR) + X & "Y" & Int(Yr) + Y
                            Else
                                URL = Replace(StrW(0), "{z}", Z)
                                URL = Replace(URL, "{x}", Int(XR) + X)
                                URL = Replace(URL, "{y}", Int(Yr) + Y)
                                If (ProxyN = "") Then
                                    Shell("curl -o """ & PFNM2 & """ " & URL, vbHide, False)
                                Else
                                    Shell("curl " & """" & URL & """" & " -k -o """ & PFNM2 & """" & ProxyN, vbHide, False)
                                End If
                            End If
                            cx(1) = cx(1) + 1
                            If Int(XR) + X > XX1 And Int(XR) + X < XX2 And Int(Yr) + Y > YY1 And Int(Yr) + Y < YY2 Then
                                If (GR3D > 7) Or (GmapDL <> 1) Then NasUp_Dt = NasUp_Dt & "copy " & PFNM2 & " \\files.example\pub\llsmap\BMap\ /y" + vbCrLf
                            End If
                            LstFNm = PFNM2
                        End If
                    End If
                Next Y
                ' Each entry is a space plus a name such as " F4Z15X29100Y12900", so the length
                ' test passes whenever at least one tile was queued. The last column waits up to
                ' 4000 ms for MDS2.exe.
                If Len(PFNM3) > 5 Then
                    If X = RmX(1) Then
                        Shell(My.Application.Info.DirectoryPath & "\MDS2.exe" & PFNM3, vbMinimizedNoFocus, True, 4000)
                        MDSP0 = False
                        LstFNm = ""
                    Else
                        Shell(My.Application.Info.DirectoryPath & "\MDS2.exe" & PFNM3, vbMinimizedNoFocus, False)
                        MDSP0 = True
                    End If
                End If
            Next X
        Else

            ' Non-G4x branch: a tile inside the O_x/O_Y range (bounds excluded) for the same type
            ' and zoom is skipped, unless the update option is checked.
            For X = RmX(0) To RmX(1)
                PFNM3 = ""
                For Y = RmY(0) To RmY(1)
                    If (O_G3D = GR3D) And (O_z = Z) And (Int(XR) + X > O_x(0)) And (Int(XR) + X < O_x(1)) And (Int(Yr) + Y > O_Y(0)) And (Int(Yr) + Y < O_Y(1)) And (Not Form2.地図更新ToolStripMenuItem.Checked) Then Continue For
                    PFNM2 = MyDir & "\" & StrW(1) & Z & "X" & Int(XR) + X & "Y" & Int(Yr) + Y & StrW(2)
                    PFNM4$ = "\\10.127.252.69\map" & StrW(3) & "Z" & Z & "\X" & Int(XR) + X & "\" & Int(Yr) + Y & StrW(2)
                    ' Unlike the G4x branch, an existing file is never size-checked here. It is
                    ' refetched only when the update option is checked.
                    If (Not File.Exists(PFNM2) Or Form2.地図更新ToolStripMenuItem.Checked) Then
                        If (GR3D = 14) Or (GR3D = 15) Then
                            URL = Replace(StrW(0), "{xyz}", BMp(Int(Z), Int(XR) + X, Int(Yr) + Y))
                            If MDS1 Then
                                ' For MDS.exe the argument list is built from " URL path" pairs,
                                ' not base names.
                                PFNM3 = PFNM3 & " " & URL & " " & PFNM2
                            Else
                                If (ProxyN = "") Then '地理院タイルパブリックのプロキシ証明書回避
                                    Shell("curl -o """ & PFNM2 & """ " & URL, vbHide, False)
                                Else
                                    Shell("curl " & """" & URL & """" & " -k -o """ & PFNM2 & """" & ProxyN, vbHide, False)
                                End If
                            End If
                        Else
                            URL = Replace(StrW(0), "{z}", Z)
                            URL = Replace(URL, "{x}", Int(XR) + X)
                            URL = Replace(URL, "{y}", Int(Yr) + Y)
                            If MDS1 Then
                                PFNM3 = PFNM3 & " " & URL & " " & PFNM2
                            Else
                                If (ProxyN = "") Then '地理院タイルパブリックのプロキシ証明書回避
                                    Shell("curl -o """ & PFNM2 & """ " & URL, vbMinimizedNoFocus, False)
                                Else
                                    Shell("curl " & """" & URL & """" & " -k -o """ & PFNM2 & """" & ProxyN, vbMinimizedNoFocus, False)
                                End If
                            End If
                        End If
                        cx(1) = cx(1) + 1
                        LstFNm = PFNM2
                    End If
                Next Y
                If Len(PFNM3) > 40 Then 'LLs処理
                    If 全社外 < 1 Then PFNM3 = PFNM3 & " P"
                    ' As in the G4x branch, only the last column blocks, here for up to 2000 ms.
                    ' MDSP0 records whether a helper was left running unwaited.
                    If X = RmX(1) Then
                        Shell(My.Application.Info.DirectoryPath & "\MDS.exe" & PFNM3, vbMinimizedNoFocus, True, 2000)
                        MDSP0 = False
                        LstFNm = ""
                    Else
                        Shell(My.Application.Info.DirectoryPath & "\MDS.exe" & PFNM3, vbMinimizedNoFocus, False)
                        MDSP0 = True
                    End If
                End If
            Next X
        End If
        ' Total elapsed time for the whole call, shown on both download paths.
        Form2.LB5.Text = " T- /--   " & Format(Timer - cxT, "#0.000s")
        Z = ZMS
    End Sub
End Module
