''' <summary>
''' Overlays weather tiles from a web tile service onto the map panel. readAmagumoMap picks the
''' 256-pixel tiles around the current GPS position that fill a MapSizX by MapSizY view. It
''' downloads each tile and draws it half-transparent through a Graphics obtained for
''' Form2.Picture4. O_a, O_z, O_x and O_Y are written at the end of each call and compared, together
''' with O_G3D, at the start of the next, so tiles inside the last drawn bounds are skipped.
''' </summary>
Module Amagumo
    Private PI As Double = 3.14159265358979 '円周率

    Public O_a As Short
    Public adate As Date

    Private Function longitude2pixelX(ByVal zoom As Integer, ByVal kdo As Double) As Long
        ' pow(zoom + 7, 2) is 2^(zoom+7), half the world width at 256 pixels per tile, so
        ' longitude -180..180 maps to 0..2^(zoom+8); at zoom 0, longitude 0 gives 128.
        Dim X As Long = Fix(pow(zoom + 7, 2) * (kdo / 180 + 1))
        Return X
    End Function

    Private Function latitude2pixelY(ByVal zoom As Integer, ByVal ido As Double) As Long
        'https://ja.wikipedia.org/wiki/%E3%83%A1%E3%83%AB%E3%82%AB%E3%83%88%E3%83%AB%E5%9B%B3%E6%B3%95
        Dim max_lat = 85.05112878 'Yの場合85.05112878,X85.05112878
        Dim yy As Double = -1 * artanh(Math.Sin(PI * ido / 180))
        Dim max_yy As Double = artanh(Math.Sin(PI * max_lat / 180))
        ' Since artanh(sin 85.05112878°) is about π, yy + max_yy runs from 0 at the northern
        ' cutoff to about 2π at the southern one; dividing by π and scaling gives 0..2^(zoom+8),
        ' with the equator at 2^(zoom+7).
        Dim Y As Long = Fix(pow(zoom + 7, 2) * (yy + max_yy) / PI)
        Return Y
    End Function

    Private Function artanh(ByVal q As Double) As Double
        Dim Y As Double = 1 / 2 * Math.Log((1 + q) / (1 - q))
        Return Y
    End Function

    Private Function exchangeYahooY(ByVal y As Double, ByVal z As Integer) As Double
        ' Mirrors a row index within 2^(z-1) rows: z = 8 and y = 10 give 128 - 10 - 1 = 117.
        Dim yY As Double = pow(z - 1, 2) - y - 1
        Return yY
    End Function

    Private Function pow(ByVal i As Integer, ByVal val As Double) As Double
        Dim Y As Double = 1
        For j = 1 To i
            Y = Y * val
        Next
        Return Y
    End Function

    Public Sub readAmagumoMap(ByRef Pic As Panel, ByRef E0 As Single, ByRef N0 As Single, ByVal Z As Short)
        Dim T0 As Single = Timer
        Dim LU(1), LL(1) As Short
        Dim X_Gps As Double = E0 + D_Gps(0)
        Dim Y_Gps As Double = N0 + D_Gps(1)
        Dim bhead As Boolean

        ' At this GR3D value zoom 18 is drawn as 17, and zeroing O_z makes the skip test fail for
        ' every tile.
        If GR3D = 12 And Z = 18 Then bhead = True : Z = 17 : O_z = 0
        Dim Xpos As Double = lX(X_Gps, Z)
        Dim Ypos As Double = lY(Y_Gps, Z)
        Dim DX As Double = Xpos - Int(Xpos)
        Dim DY As Double = Ypos - Int(Ypos)


        ' Offsets from the centre tile that cover half the view on each side: with MapSizX 800 and
        ' DX 0.25, LL(0) = -((400 - 64) \ 256 + 1) = -2 and LL(1) = (400 - 192) \ 256 + 1 = 1.
        LL(0) = ((MapSizX / 2 - 256 * DX) \ 256 + 1) * -1
        LL(1) = (MapSizX / 2 - 256 * (1 - DX)) \ 256 + 1
        LU(0) = ((MapSizY / 2 - 256 * DY) \ 256 + 1) * -1
        LU(1) = (MapSizY / 2 - 256 * (1 - DY)) \ 256 + 1


        Form2.Picture4.Height = MapSizY
        Form2.Picture4.Width = MapSizX
        Form2.Picture4.Image = Pic.BackgroundImage

        Dim X As Short
        Dim Y As Short

        Dim G2 As Graphics
        Dim GS As Short = -0
        G2 = Form2.AutoGraphics(Form2.Picture4)
        Dim path As String = "https://map.c.yimg.jp/wms/weather250?x="
        Dim wc As System.Net.WebClient = New System.Net.WebClient()
        For X = LL(0) To LL(1)
            For Y = LU(0) To LU(1)
                ' Skips a tile when O_a, O_G3D and O_z match and the tile lies strictly inside the
                ' last call's bounds, so last time's outer ring is fetched again; the map-update
                ' menu item forces a full redraw.
                If O_a = GS And O_G3D = GR3D And O_z = Z And Int(Xpos) + X > O_x(0) And Int(Xpos) + X < O_x(1) And Int(Ypos) + Y > O_Y(0) And Int(Ypos) + Y < O_Y(1) And Not Form2.地図更新ToolStripMenuItem.Checked Then
                    Console.Write("")
                Else
                    If Form2._G3D_99.Checked Then
                        If Z <= 18 And Z >= 8 Then
                            Dim yY As Integer = exchangeYahooY(Int(Ypos) + Y, Z)
                            Dim GZ As Integer = Z + 1
                            Dim P2 As String = path & CLng(Int(Xpos) + X).ToString & "&y=" & yY.ToString & "&z=" & GZ.ToString & "&date=201710311530"

                            Try
                                Using stream As System.IO.Stream = wc.OpenRead(P2)
                                    Using P As Image = Image.FromStream(stream)
                                    Using ia As New System.Drawing.Imaging.ImageAttributes()
                                    Dim cm As New System.Drawing.Imaging.ColorMatrix()
                                    cm.Matrix00 = 1
                                    cm.Matrix11 = 1
                                    cm.Matrix22 = 1
                                    ' Only Matrix33 differs from identity, halving alpha so the
                                    ' map shows through the weather layer.
                                    cm.Matrix33 = 0.5F
                                    cm.Matrix44 = 1
                                    ia.SetColorMatrix(cm)
                                    G2.DrawImage(P, New Rectangle(New Point((MapSizX / 2) + (X * 256) - (DX * 256), (MapSizY / 2) + (Y * 256) - DY * 256), P.Size), 0, 0, P.Width, P.Height, GraphicsUnit.Pixel, ia)
                                    End Using
                                    End Using
                                End Using
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                End If
                Google.cx(0) += 1
            Next
        Next
        wc.Dispose()
        Form2.Picture1.BackgroundImage = Nothing
        Form2.Picture4.Image = Nothing
        O_a = GS
        O_z = Z
        O_x(0) = Int(Xpos) + LL(0)
        O_x(1) = Int(Xpos) + LL(1)
        O_Y(0) = Int(Ypos) + LU(0)
        O_Y(1) = Int(Ypos) + LU(1)

        Pic.Invalidate()
        Pic.Refresh()
    End Sub

End Module
