''' <summary>
''' Draws map overlays onto Form2.Picture4. KuDtLood reads a binary table of area shapes into the
''' module arrays once, and KuDtPr converts those shapes from stored values to pixels around the
''' current map centre, then draws ellipses, polygons and polylines. readDroneMap and readDroneMap2
''' cover the view with 256-pixel tiles at zoom Z, centred on E0/N0 shifted by D_Gps. readDroneMap
''' draws cached tiles half transparent. readDroneMap2 first fetches missing tiles, calls KuDtPr,
''' then draws the tiles opaque. Both record the drawn tile range in O_x, O_Y and O_d, which
''' readDroneMap checks so it can skip tiles already covered.
''' </summary>
Module Drone
    ''' <summary>
    ''' Row 0 and row 1 hold the two values of each entry; in header entries they hold a code and a
    ''' count instead. KuTDn is the number of entries and KuDn the number of area records.
    ''' </summary>
    Public KuTxy(,) As Single
    Public KuTDn As Short
    Public KuDn As Short
    Public KuNm() As String
    Public O_d As Short
    Public Sub KuDtLood()
        'UTXY読みます
        If KuTDn > 0 Then Exit Sub
        ' Loading happens only once, because KuTDn stays positive after the first read. With "-G"
        ' or an "F" in CommandL the file comes from the local teiden folder, otherwise from the
        ' shared folder.
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            G_Open(0, "kuuko.dat")
            FileOpen(56, MyDir & "\teiden\kuuko.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        Else
            FileOpen(56, "\\files.example\share\llsmap\SelveVikMap\kuuko.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        End If
        ' The two counts come first in the file, and they must be read before the arrays are
        ' sized, because FileGet fills each array to its current length.
        FileGet(56, KuDn)
        FileGet(56, KuTDn)
        ReDim KuTxy(1, KuTDn - 1)
        ReDim KuNm(KuDn)
        FileGet(56, KuTxy)
        FileGet(56, KuNm)
        FileClose(56)
    End Sub

    Public Sub KuDtPr()
        Dim i, j, K, k1, k2, E, ii As Integer
        Dim uXE, uXn, uYN, uYs, N, jj, L, E1 As Double
        Dim zz(3) As Integer
        Dim Pt() As Point
        Dim Mj_X, Mj_Y As Long
        ' The table is loaded lazily on the first draw.
        If KuTDn = 0 Then KuDtLood()
        ' These are the tile indices of the centre at zoom MapSiz+7. The gap between neighbouring
        ' tile edges divided by 256 gives units per pixel in Xpc and Ypc.
        Mj_X = Int(lX(MxE, MapSiz + 7))
        Mj_Y = Int(lY(MyN, MapSiz + 7))
        Ypc = (MapY(Mj_Y, MapSiz + 7) - MapY(Mj_Y + 1, MapSiz + 7)) / 256
        Xpc = (MapX(Mj_X + 1, MapSiz + 7) - MapX(Mj_X, MapSiz + 7)) / 256
        ' These are the view edges, half the picture size away from the centre. YMax and Xmin are
        ' the top-left origin used by every pixel conversion below.
        uYN = XE + MapSizX / 2 * Xpc
        uXn = XE - MapSizX / 2 * Xpc
        uXE = YN + MapSizY / 2 * Ypc
        uYs = YN - MapSizY / 2 * Ypc
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc
        Dim g As Graphics = Form2.AutoGraphics(Form2.Picture4)
        With g
            For k1 = 0 To KuDn - 1
                ' A record starts with a header whose row 0 is 0 and whose row 1 is the record
                ' length, so ii becomes the index just past the record. The next two entries form
                ' its bounding box, shifted by 142 and 42 like every stored point.
                If KuTxy(0, K) = 0 Then ii = ii + KuTxy(1, K)
                jj = KuTxy(0, K + 1) + 142
                L = KuTxy(0, K + 2) + 142
                N = KuTxy(1, K + 2) + 42
                E1 = KuTxy(1, K + 1) + 42
                ' When the box lies wholly outside the view, the whole record is skipped by
                ' jumping K to ii.
                If uYN < jj Or uXn > L Or uXE < E1 Or uYs > N Then
                    K = ii
                Else
                    ' Each shape is a header entry (code k2, count j) followed by j point entries.
                    ' Adding j after the branch steps over those points whatever the code is.
                    K = K + 3
                    Do
                        k2 = KuTxy(0, K) : j = KuTxy(1, K)
                        K = K + 1
                        ' Codes ±1 and ±5 are ellipses given by two corner points: left pixel, top
                        ' pixel from the second point, then width and height. Example: Xmin 139.9,
                        ' Xpc 0.0001 and stored x −2.05 give (−2.05+142−139.9)/0.0001 = 500
                        ' pixels.
                        If Math.Abs(k2) = 1 Then
                            '楕円の変換
                            zz(0) = (KuTxy(0, K) + 142 - Xmin) / Xpc
                            zz(1) = (YMax - KuTxy(1, K + 1) - 42) / Ypc
                            zz(2) = (KuTxy(0, K + 1) - KuTxy(0, K)) / Xpc
                            zz(3) = (KuTxy(1, K + 1) - KuTxy(1, K)) / Ypc
                            Form2.楕円(Form2.Picture4, 1, Color.FromArgb(64, 0, 0, 255), zz, True)
                        ElseIf Math.Abs(k2) = 5 Then
                            '楕円の変換
                            zz(0) = (KuTxy(0, K) + 142 - Xmin) / Xpc
                            zz(1) = (YMax - KuTxy(1, K + 1) - 42) / Ypc
                            zz(2) = (KuTxy(0, K + 1) - KuTxy(0, K)) / Xpc
                            zz(3) = (KuTxy(1, K + 1) - KuTxy(1, K)) / Ypc
                            Form2.楕円(Form2.Picture4, 1, Color.FromArgb(128, 0, 0, 255), zz, False)
                        ElseIf Math.Abs(k2) = 2 Then
                            'TXST面のとき(3)
                            ReDim Pt(j - 1)
                            For E = 0 To j - 1
                                ' The y pixel is measured down from YMax, so a larger stored value
                                ' gives a smaller row.
                                Pt(E).X = (KuTxy(0, K + E) + 142 - Xmin) / Xpc
                                Pt(E).Y = (YMax - KuTxy(1, K + E) - 42) / Ypc
                            Next E
                            ' A negative code 2 fills green and a positive one fills blue, both at
                            ' alpha 64.
                            If k2 < 0 Then
                                Form2.Polygon(g, 1, Color.FromArgb(64, 0, 255, 0), Pt, True)
                            Else
                                Form2.Polygon(g, 1, Color.FromArgb(64, 0, 0, 255), Pt, True)
                            End If
                        ElseIf k2 = 3 Then
                            'TXME面のとき(3)
                            ReDim Pt(j - 1)
                            ' Codes 3 and 4 match only positive values, so −3 and −4 draw nothing,
                            ' though their points are still skipped.
                            For E = 0 To j - 1
                                Pt(E).X = (KuTxy(0, K + E) + 142 - Xmin) / Xpc
                                Pt(E).Y = (YMax - KuTxy(1, K + E) - 42) / Ypc
                            Next E
                            Form2.Polygon(g, 1, Color.FromArgb(128, 0, 0, 255), Pt, False)
                        ElseIf k2 = 4 Then
                            'TXLN面のとき(4)
                            ReDim Pt(j - 1)
                            For E = 0 To j - 1
                                Pt(E).X = (KuTxy(0, K + E) + 142 - Xmin) / Xpc
                                Pt(E).Y = (YMax - KuTxy(1, K + E) - 42) / Ypc
                            Next E
                            Form2.Polyline(g, 1, Color.FromArgb(128, 0, 0, 255), Pt)
                        End If
                        K = K + j
                    Loop Until K >= ii
                End If
            Next k1
        End With
    End Sub


    Public Sub readDroneMap(ByRef Pic As PictureBox, ByRef E0 As Single, ByRef N0 As Single, ByVal Z As Short)
        Dim I, O, D As Short, Bt1 As Image
        Dim Of_x(1) As Short, Of_Y(1) As Short, XE, YN, P_x, P_y As Double, XEs, YNs As Double
        Dim IP_Dt As String
        Dim Tmr0 As Single = Microsoft.VisualBasic.Timer
        ' P_x and P_y are the position inside the centre tile, taken from the fractional tile
        ' coordinates at zoom Z after the D_Gps shift.
        XE = E0 + D_Gps(0) : YN = N0 + D_Gps(1)
        XEs = lX(XE, Z) : YNs = lY(YN, Z)
        P_x = XEs - Int(XEs)
        P_y = YNs - Int(YNs)
        ' Example: with MapSizX 800 and P_x 0.25, Of_x(0) = −(336\256+1) = −2 and Of_x(1) =
        ' 208\256+1 = 1. Tiles −2 to 1 then span pixels −176 to 848, covering 0 to 800.
        Of_x(0) = -((CLng(MapSizX / 2 - 256 * P_x)) \ 256 + 1)
        Of_x(1) = CLng(MapSizX / 2 - 256 * (1 - P_x)) \ 256 + 1
        Of_Y(0) = -((CLng(MapSizY / 2 - 256 * P_y)) \ 256 + 1)
        Of_Y(1) = CLng(MapSizY / 2 - 256 * (1 - P_y)) \ 256 + 1
        Form2.Picture4.Height = MapSizY
        Form2.Picture4.Width = MapSizX
        Form2.Picture4.Image = Pic.BackgroundImage
        With Form2.AutoGraphics(Form2.Picture4)
            For I = Of_x(0) To Of_x(1)
                For O = Of_Y(0) To Of_Y(1)
                    ' A tile is left as it is when D, GR3D and zoom match the last call and the
                    ' tile lies strictly inside the previous range, unless the refresh menu item
                    ' is checked. The bounds are exclusive, so edge tiles are always redrawn.
                    If O_d = D And O_G3D = GR3D And O_z = Z And Int(XEs) + I > O_x(0) And Int(XEs) + I < O_x(1) And Int(YNs) + O > O_Y(0) And Int(YNs) + O < O_Y(1) And Not Form2.地図更新ToolStripMenuItem.Checked Then
                        Console.Write("")
                        '(Form2.Picture1.Image) には、何もしない
                    Else
                        If Form2.DroMap.Checked Then
                            IP_Dt = "\\10.127.252.69\map\JPMap6\Z" & Z & "\X" & Int(XEs) + I & "\" & Int(YNs) + O & ".png"
                            ' Only zooms 8 to 18 are drawn.
                            If Z <= 18 And Z >= 8 Then
                                If System.IO.File.Exists(IP_Dt) Then
                                    Bt1 = CreateImage(IP_Dt)
                                    Dim ia As New System.Drawing.Imaging.ImageAttributes
                                    Dim cm As New System.Drawing.Imaging.ColorMatrix()
                                    '透過率を指定
                                    cm.Matrix00 = 1.0F
                                    cm.Matrix11 = 1.0F
                                    cm.Matrix22 = 1.0F
                                    ' Matrix33 scales alpha, so each tile goes down at half
                                    ' opacity over what is already in the picture.
                                    cm.Matrix33 = 0.5F
                                    cm.Matrix44 = 1.0F
                                    '透過率を設定
                                    ia.SetColorMatrix(cm)
                                    ' Tile I,O is placed at half the view size plus 256 times its
                                    ' offset, less the fractional position, which puts the centre
                                    ' point in the middle of the picture.
                                    .DrawImage(Bt1, New Rectangle(New Point(MapSizX / 2 + I * 256 - P_x * 256, MapSizY / 2 + O * 256 - P_y * 256), Bt1.Size), 0, 0, Bt1.Width, Bt1.Height, GraphicsUnit.Pixel, ia)
                                    ia.Dispose()
                                    Bt1.Dispose()

                                End If
                            End If
                        End If

                        ' Counts every tile that was not skipped, whether or not a file existed
                        ' for it.
                        cx(0) += 1
                    End If
                Next O
            Next I
        End With
        Form2.Picture1.BackgroundImage = Nothing
        Form2.Picture4.Image = Nothing
        ' The skip test above compares against this range on the next call.
        O_d = D
        O_z = Z
        O_x(0) = Int(XEs) + Of_x(0)
        O_x(1) = Int(XEs) + Of_x(1)
        O_Y(0) = Int(YNs) + Of_Y(0)
        O_Y(1) = Int(YNs) + Of_Y(1)

        Pic.Invalidate()
        Pic.Refresh()
    End Sub



    Public Sub readDroneMap2(ByRef Pic As PictureBox, ByRef E0 As Single, ByRef N0 As Single, ByVal Z As Short)
        '必要なメッシュを列車ずつ読み込む
        Dim I, O, D As Short, Bt1 As Image
        Dim Of_x(1) As Short, Of_Y(1) As Short, XE, YN, P_x, P_y As Double, XEs, YNs As Double
        Dim Ip_Dt, Ip_Dt2, Ip_Dt3, Nas_Dt, Chk_Dt As String
        Dim Tmr0 As Single = Microsoft.VisualBasic.Timer
        Form2.Picture4.Image = Nothing
        XE = E0 + D_Gps(0) : YN = N0 + D_Gps(1)
        ' Returns with nothing drawn when the GR3D mode changed from 4 or above, when the zoom is
        ' outside 8 to 18, or when the map option is off.
        If O_G3D >= 4 And O_G3D <> GR3D Then Exit Sub
        If Z > 18 Or Z < 8 Then Exit Sub
        If Not Form2.DroMap.Checked Then Exit Sub
        XEs = lX(XE, Z) : YNs = lY(YN, Z)
        P_x = XEs - Int(XEs)
        P_y = YNs - Int(YNs)
        Of_x(0) = -((CLng(MapSizX / 2 - 256 * P_x)) \ 256 + 1)
        Of_x(1) = CLng(MapSizX / 2 - 256 * (1 - P_x)) \ 256 + 1
        Of_Y(0) = -((CLng(MapSizY / 2 - 256 * P_y)) \ 256 + 1)
        Of_Y(1) = CLng(MapSizY / 2 - 256 * (1 - P_y)) \ 256 + 1
        Form2.Picture4.Height = MapSizY
        Form2.Picture4.Width = MapSizX
        With Form2.AutoGraphics(Form2.Picture4)
            For I = Of_x(0) To Of_x(1)
                NasUp_Dt = ""
                Ip_Dt2 = ""
                For O = Of_Y(0) To Of_Y(1)
                    ' The local cache name, the remote address and the share path are all built
                    ' from zoom, column and row.
                    Ip_Dt = MyDir & "\Jp6" & "Z" & Z & "X" & Int(XEs) + I & "Y" & Int(YNs) + O & ".png"
                    Ip_Dt3 = "http://maps.gsi.go.jp/xyz/did2020/" & Z & "/" & Int(XEs) + I & "/" & Int(YNs) + O & ".png"

                    ' In these modes every tile of the column, cached or not, is queued for the
                    ' helper executable as address/path pairs. Otherwise only uncached tiles get a
                    ' copy line from the share.
                    If CommandL = "-G" Or InStr(CommandL, "F") > 0 Or 全社外 = 1 Then
                        Ip_Dt2 = Ip_Dt2 & " " & Ip_Dt3 & " " & Ip_Dt
                    Else
                        If 全社外 < 1 And Not System.IO.File.Exists(Ip_Dt) Then
                            Nas_Dt = "\\10.127.252.69\map\Jp6\Z" & Z & "\X" & Int(XEs) + I & "\" & Int(YNs) + O & ".png"
                            NasUp_Dt = NasUp_Dt & "copy " & Nas_Dt & " " & Ip_Dt & " /y" & vbCrLf
                        End If
                    End If

                    cx(0) += 1

                Next O
                ' The helper is called once per column. Only the last column waits, up to 2000 ms,
                ' so earlier columns run alongside it.
                If Ip_Dt2 <> "" Then
                    If I = Of_x(1) Then
                        Shell(My.Application.Info.DirectoryPath & "\MDS.exe" & Ip_Dt2, vbMinimizedNoFocus, True, 2000)
                    Else
                        Shell(My.Application.Info.DirectoryPath & "\MDS.exe" & Ip_Dt2, vbMinimizedNoFocus)

                    End If
                End If
                If NasUp_Dt <> "" Then

                    NasUp_Dt = "@echo off" & vbCrLf & NasUp_Dt

                    ' Each column gets its own batch, named by I, so a batch still running is not
                    ' overwritten by the next one. Each batch ends by deleting itself.
                    FileOpen(50, MyDir & "\Nsa_Du" & I & ".bat", OpenMode.Output)
                    Print(50, NasUp_Dt)
                    Print(50, "del " & MyDir & "\Nsa_Du" & I & ".bat" & vbCrLf)
                    FileClose(50)
                    If I = Of_x(1) Then
                        Shell(MyDir & "\Nsa_Du" & I & ".bat", vbMinimizedNoFocus, True, 3000)
                    Else
                        Shell(MyDir & "\Nsa_Du" & I & ".bat", vbMinimizedNoFocus)

                    End If

                    Chk_Dt = MyDir & "\Nsa_Du" & I & ".bat"
                End If

            Next I

            ' Chk_Dt holds the last batch path. If that batch still exists, its self-delete has
            ' not run yet, so TimLoop(2000) is called.
            If System.IO.File.Exists(Chk_Dt) Then
                Form2.TimLoop(2000)

            End If
            NasUp_Dt = ""
            For I = Of_x(0) To Of_x(1)
                Ip_Dt2 = ""
                For O = Of_Y(0) To Of_Y(1)
                    Ip_Dt = MyDir & "\Jp6" & "Z" & Z & "X" & Int(XEs) + I & "Y" & Int(YNs) + O & ".png"
                    Ip_Dt3 = "http://maps.gsi.go.jp/xyz/did2020/" & Z & "/" & Int(XEs) + I & "/" & Int(YNs) + O & ".png"
                    ' The second pass re-checks the cache after the copies. It queues tiles that
                    ' are still missing for download and adds lines to copy each one into the
                    ' share folder. Chk_Dt ends as the last missing tile.
                    If Not System.IO.File.Exists(Ip_Dt) Then
                        Ip_Dt2 = Ip_Dt2 & " " & Ip_Dt3 & " " & Ip_Dt
                        NasUp_Dt = NasUp_Dt & "copy " & Ip_Dt & " \\files.example\share\llsmap\BMap\" & " /y" & vbCrLf
                        Chk_Dt = Ip_Dt

                    End If

                Next O
                ' Every queued pair contains the long remote address, so this holds whenever
                ' anything was queued. " P" is appended when 全社外 is below 1.
                If Len(Ip_Dt2) > 20 Then
                    If 全社外 < 1 Then Ip_Dt2 = Ip_Dt2 & " P"
                    If I = Of_x(1) Then
                        Shell(My.Application.Info.DirectoryPath & "\MDS.exe" & Ip_Dt2, vbMinimizedNoFocus, True, 2000)
                    Else
                        Shell(My.Application.Info.DirectoryPath & "\MDS.exe" & Ip_Dt2, vbMinimizedNoFocus)
                    End If
                End If
            Next I
            KuDtPr()
            ' When the last requested tile has not appeared yet, TimLoop(5000) is called before
            ' drawing.
            If Not System.IO.File.Exists(Chk_Dt) Then
                Form2.TimLoop(5000)
            End If

            For I = Of_x(0) To Of_x(1)
                For O = Of_Y(0) To Of_Y(1)
                    Ip_Dt = MyDir & "\Jp6" & "Z" & Z & "X" & Int(XEs) + I & "Y" & Int(YNs) + O & ".png"
                    ' Tiles still missing are skipped, leaving that area of the picture unchanged.
                    If System.IO.File.Exists(Ip_Dt) Then
                        Bt1 = CreateImage(Ip_Dt)
                        .DrawImage(Bt1, New Rectangle(New Point(MapSizX / 2 + I * 256 - P_x * 256, MapSizY / 2 + O * 256 - P_y * 256), Bt1.Size))
                        Bt1.Dispose()
                    Else
                        '標高図がのっていなければ、無処理
                    End If
                Next O
            Next I
            ' The upload batch runs without waiting and deletes itself when done.
            If NasUp_Dt <> "" And 全社外 < 1 Then
                NasUp_Dt = "@echo off" & vbCrLf & NasUp_Dt
                FileOpen(50, MyDir & "\Nsa_Up.bat", OpenMode.Output)
                Print(50, NasUp_Dt)
                Print(50, "del " & MyDir & "\Nsa_Up.bat" & vbCrLf)
                FileClose(50)
                Shell(MyDir & "\Nsa_Up.bat", vbMinimizedNoFocus)
            End If
            .Dispose()
        End With
        NasUp_Dt = ""
        ' The composed image moves to Picture1's background. Unlike readDroneMap, this method does
        ' not update O_z.
        Form2.Picture1.BackgroundImage = Form2.Picture4.Image
        Form2.Picture4.Image = Nothing
        O_d = D
        O_x(0) = Int(XEs) + Of_x(0)
        O_x(1) = Int(XEs) + Of_x(1)
        O_Y(0) = Int(YNs) + Of_Y(0)
        O_Y(1) = Int(YNs) + Of_Y(1)

    End Sub
End Module
