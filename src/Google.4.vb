' Draws web map tiles onto a picture box by working out which 256-pixel tiles around a given
' easting and northing cover the MapSizX by MapSizY view, downloading each tile to a local file,
' loading it and drawing it shifted by the fractional tile position. YahooMap and BingMap share
' the same grid arithmetic, and both record the drawn tile range in O_x/O_Y with O_G3D and O_z, so
' the next call with the same source and zoom skips interior tiles unless map refresh is checked.
' Tile files are then either queued as shell copy and delete commands in a numbered batch file
' that is run at the end, or deleted, depending on 楕円新LLs.全社外. BMp builds the Bing quadkey used in
' tile URLs, and MapFanKEY fetches an auth reply and trims it into MF_Key.
Imports System.Drawing.Imaging
Partial Module Google
    Dim g As Short

    Public Sub YahooMap(ByRef Pic As Object, ByRef E0 As Double, ByRef N0 As Double, Z As Short)
        Dim I, J As Short
        Dim xs(1), ys(1) As Short
        Dim YHMp(2) As String
        Dim sx, sy As Double, Nx, Ny As Double
        Dim TileX, TileY As Double, bt As Byte()
        Dim TName As String, NyHOME As Integer
        Dim TName1, mapDT As String
        mapDT = "\\10.127.252.69\map\YahooMap" & GR3D - 14 & "\"
        NyHOME = lY(0, Z) - 1

        ' FNo cycles through 0 to 9 and picks the batch file name; it advances twice per call,
        ' here and before the tile loop.
        FNo = (FNo + 1) Mod 10
        Form2.Cursor = Cursors.WaitCursor
        sx = E0 + D_Gps(0) : sy = N0 + D_Gps(1)
        Nx = lX(sx, Z) : Ny = lY(sy, Z)
        TileX = Nx - Int(Nx)
        TileY = Ny - Int(Ny)
        ' Column and row offsets around the centre tile. With MapSizX = 800 and TileX = 0.25:
        ' xs(0) = -((400 - 64) \ 256 + 1) = -2 and xs(1) = (400 - 192) \ 256 + 1 = 1, so four
        ' columns are drawn, starting at x = -176 and ending at x = 848, which covers 0 to 800.
        xs(0) = ((MapSizX / 2 - 256 * TileX) \ 256 + 1) * -1 '256 ,64?
        xs(1) = (MapSizX / 2 - 256 * (1 - TileX)) \ 256 + 1
        ys(0) = ((MapSizY / 2 - 256 * TileY) \ 256 + 1) * -1
        ys(1) = (MapSizY / 2 - 256 * (1 - TileY)) \ 256 + 1
        ' From here a failing download or file step falls through to the next statement instead of
        ' stopping the draw.
        On Error Resume Next
        ' GR3D picks the URL prefix, file extension and style suffix, and GR3D - 14 numbers the
        ' local file name; any other value leaves all three parts empty.
        Select Case GR3D
            Case 14 '1
                YHMp(0) = "https://map.c.yimg.jp/m?r=1&style=base:material&x="
                YHMp(1) = ".png"
            Case 15
                YHMp(0) = "https://map.c.yimg.jp/m?r=1&x=" : YHMp(1) = ".png" : YHMp(2) = "&r=1&style=base:vivid"
            Case 16
                YHMp(0) = "https://map.c.yimg.jp/p?r=1&x=" : YHMp(1) = ".jpg"
            Case 17
                YHMp(0) = "https://map.c.yimg.jp/m?x=" : YHMp(1) = ".png" : YHMp(2) = "&r=1&style=base:topographic"
            Case 18
                YHMp(0) = "https://map.c.yimg.jp/m?x=" : YHMp(1) = ".png" : YHMp(2) = "&r=1&style=base:monotone"
            Case 19
                YHMp(0) = "https://map.c.yimg.jp/m?x=" : YHMp(1) = ".png" : YHMp(2) = "&r=1&style=base:bold"
        End Select
        ' New tiles are drawn over the current background, sized to the view.
        Form2.Picture4.Image = Pic.BackgroundImage : Form2.Picture4.Height = MapSizY : Form2.Picture4.Width = MapSizX

        Dim g As Graphics = Form2.AutoGraphics(Form2.Picture4)

        FNo = (FNo + 1) Mod 10
        ' Overlay layers are requested for the same tile range before the base tiles, and only
        ' within these source and zoom limits.
        If GR3D >= 4 And (地番_Type > 0) And Z > 16 Then 地番図要求(ys(0), ys(1), xs(0), xs(1), Z, Nx, Ny)
        If GR3D >= 4 And (Form2.重ね合わせ.Checked) And Z < 19 Then 地理院要求(ys(0), ys(1), xs(0), xs(1), Z, Nx, Ny)
        For I = xs(0) To xs(1)
            If 楕円新LLs.全社外 < 1 Then FileOpen(50, MyDir & "\Mp_cop" & FNo & ".bat", OpenMode.Output)
            For J = ys(0) To ys(1)
                ' A tile strictly inside the range drawn last time, with the same source and zoom,
                ' is treated as already on screen; edge tiles are always fetched again.
                If O_G3D = GR3D And O_z = Z And Int(Nx) + I > O_x(0) And Int(Nx) + I < O_x(1) And Int(Ny) + J > O_Y(0) And Int(Ny) + J < O_Y(1) Then
                    If Form2.地図更新ToolStripMenuItem.Checked = False Then GoTo 99
                End If
                TName = "\YMap" & GR3D - 14 & "Z" & Z & "X" & Int(Nx) + I & "Y" & Int(Ny) + J & YHMp(1)
                bt = GetWebFile(YHMp(0) & Int(Nx) + I & "&y=" & NyHOME - Int(Ny) - J & "&z=" & Z + 1 & YHMp(2))
                ' A reply of 101 bytes or fewer is treated as no tile and the tile is skipped.
                If UBound(bt) > 100 Then
                    FileOpen(56, MyDir & TName, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                    FilePut(56, bt) : FileClose(56)
                Else
                    GoTo 99
                End If
                Dim _Im As Image = CreateImage(MyDir & TName)
                If 楕円新LLs.全社外 < 1 Then
                    TName1 = mapDT & "Z" & Z & "\X" & Int(Nx) + I & "\" & Int(Ny) + J & YHMp(1)
                    Print(50, "copy " & MyDir & TName & " " & TName1 & " /y" & vbNewLine)
                    Print(50, "del " & MyDir & TName & vbNewLine)
                Else
                    Kill(MyDir & TName)
                End If
                g.DrawImage(_Im, New Rectangle(New Point(MapSizX / 2 + (I) * 256 - TileX * 256, MapSizY / 2 + (J) * 256 - TileY * 256), _Im.Size))
                _Im.Dispose()
99:         Next
        Next
        Form2.Picture1.BackgroundImage = Nothing
        If 楕円新LLs.全社外 < 1 Then
            ' The batch deletes itself as its last command and is then started with Shell.
            Print(50, "del " & MyDir & "\Mp_cop" & FNo & ".bat" & vbNewLine) : FileClose(50) : Shell(MyDir & "\Mp_cop" & FNo & ".bat")
        End If
        Pic.Refresh() : O_G3D = GR3D : O_z = Z
        ' Recorded for the skip test in the next call.
        O_x(0) = Int(Nx) + xs(0) : O_x(1) = Int(Nx) + xs(1) : O_Y(0) = Int(Ny) + ys(0) : O_Y(1) = Int(Ny) + ys(1)
        Form2.Picture4.Image = Nothing
        Form2.Cursor = Cursors.Default
        ' Shows the download and drawn counters and the seconds elapsed since cxT.
        Form2.LB5.Text = cx(1) & "/" & cx(0) & " " & Format(Timer - cxT, "#0.000s")
        If Form2.DroMap.Checked Then
            If GR3D < 4 Then Exit Sub
            readDroneMap2(Form2.Picture1, MxE, MyN, Sizu + 7)
        End If
    End Sub

    Public Sub BingMap(ByRef Pic As Object, ByRef E0 As Double, ByRef N0 As Double, Z As Short)
        Dim I, J As Short, OK As Boolean, Retried As Boolean
        Dim _Im As Image
        Dim xs(1), ys(1) As Short
        Dim YHMp(2) As String
        Dim sx, sy As Double, Nx, Ny As Double
        Dim TileX, TileY As Double, bt As Byte(), TName As String
        Dim TNameMap As String

        Dim mapDT As String
        mapDT = "\\10.127.252.69\map\F " & GR3D - 4 & "Z\"
        ' Bing tiles are drawn under a visible Microsoft attribution label.
        Form2.Label17.Text = "ⓒ" & Year(Now) & " Microsoft"
        Form2.Label17.ForeColor = Color.Black : Form2.Label17.Visible = True
        FNo = (FNo + 1) Mod 10
        Form2.Cursor = Cursors.WaitCursor
        sx = E0 + D_Gps(0) : sy = N0 + D_Gps(1)
        Nx = lX(sx, Z) : Ny = lY(sy, Z)
        TileX = Nx - Int(Nx)
        TileY = Ny - Int(Ny)
        xs(0) = ((MapSizX / 2 - 256 * TileX) \ 256 + 1) * -1 '256 ,64?
        xs(1) = (MapSizX / 2 - 256 * (1 - TileX)) \ 256 + 1
        ys(0) = ((MapSizY / 2 - 256 * TileY) \ 256 + 1) * -1
        ys(1) = (MapSizY / 2 - 256 * (1 - TileY)) \ 256 + 1
        On Error Resume Next
        ' Only GR3D 14 and 15 set URL parts; with any other value the parts stay empty.
        Select Case GR3D
            Case 14 '1
                YHMp(0) = "https://t.ssl.ak.dynamic.tiles.virtualearth.net/comp/ch/" : YHMp(1) = ".png"
                YHMp(2) = "?mkt=ja-JP&it=G,LC,BX,L,LA&shading=t&og=1368&n=z&o=webp,95&cstl=vb&src=o"

            Case 15 'B -4
                YHMp(0) = "https://t.ssl.ak.tiles.virtualearth.net/tiles/a" : YHMp(1) = ".jpg" : YHMp(2) = ".jpeg?g=10273&n=z&src=o"
            Case Else
        End Select
        Form2.Picture4.Image = Pic.BackgroundImage : Form2.Picture4.Height = MapSizY : Form2.Picture4.Width = MapSizX
        Dim g As Graphics = Form2.AutoGraphics(Form2.Picture4)
        FNo = (FNo + 1) Mod 10
        If GR3D >= 4 And 地番_Type > 0 And Z > 16 Then 地番図要求(ys(0), ys(1), xs(0), xs(1), Z, Nx, Ny)
        If GR3D >= 4 And Form2.重ね合わせ.Checked And Z < 19 Then 地理院要求(ys(0), ys(1), xs(0), xs(1), Z, Nx, Ny)
        For I = xs(0) To xs(1)
            For J = ys(0) To ys(1)
                If O_G3D = GR3D And O_z = Z And Int(Nx) + I > O_x(0) And Int(Nx) + I < O_x(1) And Int(Ny) + J > O_Y(0) And Int(Ny) + J < O_Y(1) Then
                    If Form2.地図更新ToolStripMenuItem.Checked = False Then GoTo 99
                End If
                TName = "\F" & GR3D - 4 & "Z" & Z & "X" & Int(Nx) + I & "Y" & Int(Ny) + J & YHMp(1)
                TNameMap = "\\10.127.252.69\map\F" & GR3D - 4 & "\Z" & Z & "\X" & Int(Nx) + I & "\" & Int(Ny) + J & ".png"
                Retried = False
                ' Errors from here up to the draw go to L0, which waits and retries once.
                On Error GoTo L0
                ' A cached file is reused unless it is missing, or the column is at or left of the
                ' centre while refresh is checked.
                If Not System.IO.File.Exists(MyDir & TName) Or (I < 1 And (Form2.地図更新ToolStripMenuItem.Checked Or Form2.地図更新ToolStripMenuItem.Checked)) Then
                    bt = GetWebFile(YHMp(0) & BMp(Int(Z), Int(Nx) + I, Int(Ny) + J) & YHMp(2))

                    If UBound(bt) > 100 Then
                        If Dir(MyDir & TName, vbNormal) <> "" Then Kill(MyDir & TName)
                        FileOpen(56, MyDir & TName, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                        FilePut(56, bt) : FileClose(56)
                    Else
                        GoTo 99
                    End If
                    ' cx(1) counts downloads and cx(0) counts drawn tiles; both feed the status
                    ' label.
                    cx(1) = cx(1) + 1
                    ' Rows where MapY is above 41.3 are queued for a share copy in NasUp_Dt, which
                    ' is run as a batch after all tiles are drawn.
                    If MapY(Int(Ny) + J, Z) > 41.3 And (楕円新LLs.全社外 < 1) Then
                        NasUp_Dt = NasUp_Dt & "copy " & MyDir & TName & " \\files.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\ /y" & vbNewLine
                    End If
                End If
                ' A file not yet on disk gets a 500 ms wait, and a failed load is retried once
                ' after another wait.
                If Not System.IO.File.Exists(MyDir & TName) Then Form2.TimLoop(500)
                _Im = CreateImage(MyDir & TName)
                If _Im Is Nothing Then Form2.TimLoop(500) : _Im = CreateImage(MyDir & TName)
                If _Im IsNot Nothing Then _Im = CreateImage(MyDir & TName)

                On Error GoTo 0
                Retried = False
                On Error GoTo L1
                g.DrawImage(_Im, New Rectangle(New Point(MapSizX / 2 + (I) * 256 - TileX * 256, MapSizY / 2 + (J) * 256 - TileY * 256), _Im.Size))
                On Error GoTo 0
                cx(0) = cx(0) + 1
99:         Next
        Next
        Form2.Picture1.BackgroundImage = Nothing
        Pic.Refresh() : O_G3D = GR3D : O_z = Z
        O_x(0) = Int(Nx) + xs(0) : O_x(1) = Int(Nx) + xs(1) : O_Y(0) = Int(Ny) + ys(0) : O_Y(1) = Int(Ny) + ys(1)
        Form2.Picture4.Image = Nothing
        Form2.Cursor = Cursors.Default
        Form2.LB5.Text = cx(1) & "/" & cx(0) & " " & Format(Timer - cxT, "#0.000s")
        ' Queued copy commands go into a self-deleting batch; NasUp_Dt is cleared afterwards
        ' whether or not it was run.
        If Len(NasUp_Dt) > 10 And (楕円新LLs.全社外 < 1) Then
            For I = xs(0) To xs(1)
                OK = Dir(("\\10.127.252.69\map\F" & GR3D - 4 & "Z\Z" & Z & "\X" & Int(Nx) + I), vbDirectory) <> ""
                If OK = False Then OK = True : GoTo L2
L2:         Next
            FileOpen(50, MyDir & "\Nsa_Up" & FNo & ".bat", OpenMode.Output)
            Print(50, NasUp_Dt) : Print(50, "del " & MyDir & "\Nsa_Up" & FNo & ".bat" & vbNewLine) : FileClose(50) : Shell(MyDir & "\Nsa_Up" & FNo & ".bat")
        End If
        NasUp_Dt = ""
        If Form2.DroMap.Checked Then
            If GR3D < 4 Then Exit Sub
            readDroneMap2(Form2.Picture1, MxE, MyN, Sizu + 7)
        End If
        ' Keeps the error handlers below from being entered by falling through.
        Exit Sub
' Waits 200 ms, then Resume re-runs the failing statement once. A second failure clears the
' downloaded data and the image, and Resume Next goes on past it.
L0:     Form2.TimLoop(200)
        If Not Retried Then Retried = True : Resume
        bt = New Byte() {} : _Im = Nothing
        Resume Next
' If drawing fails, the tile is downloaded and loaded again once, then Resume retries the DrawImage.
' A second failure leaves the tile undrawn.
L1:     Form2.TimLoop(200)
        If Retried Then Resume Next
        Retried = True
        _Im = ReloadBingTile(YHMp(0) & BMp(Int(Z), Int(Nx) + I, Int(Ny) + J) & YHMp(2), MyDir & TName)
        Resume
    End Sub

    ''' <summary>
    ''' Downloads the tile again, rejects replies of 101 bytes or fewer, overwrites the file, counts
    ''' the download and loads it; any exception gives Nothing.
    ''' </summary>
    Private Function ReloadBingTile(Url As String, FileName As String) As Image
        Try
            Dim b As Byte() = GetWebFile(Url)
            If UBound(b) <= 100 Then Return Nothing
            System.IO.File.WriteAllBytes(FileName, b)
            cx(1) = cx(1) + 1
            Return CreateImage(FileName)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the quadkey one level at a time, placing each digit (X bit + 2 × Y bit) in front.
    ''' With Z = 2, X = 3, Y = 1: first 1 + 2 = 3 gives "3", then X = 1 and Y = 0 give 1, so the
    ''' result is "13".
    ''' </summary>
    Function BMp(Z As Short, X As Integer, Y As Integer) As String
        Dim I As Short
        BMp = ""
        For I = 0 To Z - 1
            BMp = (X Mod 2 + ((Y Mod 2) * 2)) & BMp
            X = X \ 2 : Y = Y \ 2
        Next
    End Function

    ''' <summary>
    ''' Takes the value from six characters after "key" up to two characters before the last "}".
    ''' For {"key":"ab"}, ki = 3 and k = 12, so Mid(9, 2) gives "ab". A reply without "key" leaves
    ''' MF_Key empty.
    ''' </summary>
    Public Sub MapFanKEY()
        Dim ki, k As Short
        MF_Key = GetWebHtml("https://api-auth-pre.mapfan.com/v1/auth?appid=YOUR_MAPFAN_APP_ID&date=" & Format(Now, "yyyyMMddHHmmss") & "&callback=JSON")
        ki = InStr(MF_Key, "key") : k = InStrRev(MF_Key, "}")
        If ki > 0 Then
            MF_Key = Mid(MF_Key, ki + 6, k - (ki + 7))
        Else
            MF_Key = ""
        End If
    End Sub

End Module
