' Overlays, parcel and forest maps, from the program's start.
Public Class OverlayTests

    <Fact>
    Public Sub HazardLayerChoiceDrawsItsCachedTilesAndTogglesOff()
        StartProgram()
        OnUi(Sub()
                 ' GR3D and Sizu are program-wide state that the map drawing reads; they are saved
                 ' here and put back in Finally so later tests draw with the start settings even
                 ' when an assertion fails.
                 Dim keep() As Short = {GR3D, Sizu}
                 GR3D = 16 : Sizu = 8
                 Try
                     ' Layer 1's cached tiles at Z15 (Sizu 8) around the centre, half-drawn over the map.
                     Dim z As Short = Sizu + 7
                     ' cx and cy are the tile column and row under MxE and MyN moved by the D_Gps
                     ' shift, truncated by Int; z is 8 + 7 = 15, so these are zoom-15 tile
                     ' numbers.
                     Dim cx As Integer = Int(Google.lX(MxE + D_Gps(0), z)), cy As Integer = Int(Google.lY(MyN + D_Gps(1), z))
                     ' A 9 by 9 block of tiles, from cx - 4 to cx + 4 and from cy - 4 to cy + 4,
                     ' puts the tiles around the centre on disk.
                     For x As Integer = cx - 4 To cx + 4
                         For y As Integer = cy - 4 To cy + 4
                             ' The names follow Haza<layer>Z<zoom>X<column>Y<row>.png, so the
                             ' layer-1 choice finds them by the same numbers.
                             SaveTile(Path.Combine(DataDir, "Haza1Z" & z & "X" & x & "Y" & y & ".png"))
                         Next
                     Next
                     ' The first click turns layer 1 on, and Haza_Cx records it as the active
                     ' layer.
                     Form2.Haza(1).PerformClick()
                     Assert.Equal(1, Haza_Cx)
                     Assert.True(Form2.Haza(1).Checked)
                     ' The centre pixel of the composed background must be the tiles' red with an
                     ' alpha of 100 to 150, which means the tile was drawn half-transparent over
                     ' the map.
                     Dim c As Color = CType(Form2.Picture1.BackgroundImage, Bitmap).GetPixel(MapSizX \ 2, MapSizY \ 2)
                     Assert.InRange(CInt(c.R), 250, 255)
                     Assert.InRange(CInt(c.A), 100, 150)
                     ' A second click on the same layer turns it off, which clears Haza_Cx and the
                     ' background image.
                     Form2.Haza(1).PerformClick()
                     Assert.Equal(0, Haza_Cx)
                     Assert.False(Form2.Haza(1).Checked)
                     Assert.Null(Form2.Picture1.BackgroundImage)
                 Finally
                     GR3D = keep(0) : Sizu = keep(1)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub SavedParcelSheetLoadsJumpsAndLandsOnItsCorners()
        StartProgram()
        ' A .pndt as 保存 writes it: the PNG, then TextBox9..13 as five Doubles. Zone 12 plane
        ' corners (m): north -104000/-104300 (TextBox10/13), east -72700/-73100 (TextBox9/12).
        Dim file As String = Path.Combine(DataDir, "sheet.pndt")
        ' The sheet is painted black so that IsSheet can find it on the map after it is drawn in
        ' Button24's colour.
        Using sheet As New Bitmap(400, 300)
            Using g As Graphics = Graphics.FromImage(sheet)
                g.Clear(Color.Black)
            End Using
            sheet.Save(file, Imaging.ImageFormat.Png)
        End Using
        ' The five Doubles are appended after the PNG data; the third value, 12, is the zone.
        Using w As New BinaryWriter(New FileStream(file, FileMode.Append))
            For Each v As Double In New Double() {-72700, -104000, 12, -73100, -104300}
                w.Write(v)
            Next
        End Using
        OnUi(Sub()
                 ' Loading and drawing the sheet moves the map, so XE and YN are restored in
                 ' Finally.
                 Dim keep() As Double = {XE, YN}
                 Try
                     Form2.地番図取り込みToolStripMenuItem.PerformClick()
                     Assert.True(Form2.Frame16.Visible)
                     AnswerFileDialog(file)
                     Form2.Button23.PerformClick()
                     Assert.NotNull(Form2.Picture9.Image)
                     Assert.Equal("-104300", Form2.TextBox13.Text)
                     Assert.True(Form2.Button20.Enabled)
                     ' Button20 draws the loaded sheet on the map, and it is enabled only after
                     ' Button23 has read a file.
                     Form2.Button20.PerformClick()
                     Dim bmp As Bitmap = CType(Form2.Picture1.BackgroundImage, Bitmap)
                     ' The right edge at mid-height, where the code's conversions put it.
                     Dim E As Double = 平面直角座標変換.λ(12, -104150, -72700, 1), N As Double = 平面直角座標変換.φ(12, -104150, -72700, 1)
                     Dim px As Integer = CInt((平面直角座標変換.日本測地変換X(N, E) - (XE - MapSizX / 2 * Xpc)) / Xpc)
                     Assert.True(IsSheet(bmp.GetPixel(MapSizX \ 2, MapSizY \ 2)))
                     ' Sheet colour 3 px inside the edge and none 3 px outside places the drawn
                     ' east edge within 6 px of the computed one.
                     Assert.True(IsSheet(bmp.GetPixel(px - 3, MapSizY \ 2)))
                     Assert.False(IsSheet(bmp.GetPixel(px + 3, MapSizY \ 2)))
                     Form2.地番図取り込みToolStripMenuItem.PerformClick()
                     Assert.False(Form2.Frame16.Visible)
                 Finally
                     XE = keep(0) : YN = keep(1)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub ForestListFileFillsTheListForm()
        StartProgram()
        Directory.CreateDirectory(Path.Combine(DataDir, "teiden", "Shape"))
        ' rin_jys.dat: a Short N, then N + 1 names.
        WriteDat(Path.Combine(DataDir, "teiden", "Shape"), "rin_jys.dat", New Short() {1}, New String() {"Kamikawa", "Soya"})
        OnUi(Sub()
                 Form2.市町村別ToolStripMenuItem.PerformClick()
                 Dim f As Form4N = AlreZo.My.MyProject.Forms.Form4N
                 Assert.Equal("国有林林班図一覧", f.Text)
                 Assert.True(f.Visible)
                 Assert.Equal(2, f.List1.Items.Count)
                 Assert.Equal("Kamikawa", f.List1.Items(0))
                 Assert.Equal("Soya", f.List1.Items(1))
                 f.Hide()
             End Sub)
    End Sub

    <Fact>
    Public Sub TileNumbersAreWebMercator()
        ' z15: 2^15 columns over 360 degrees; rows from the Mercator latitude.
        Assert.Equal((141.35 + 180) / 360 * 32768, Google.lX(141.35, 15), 6)
        Dim r As Double = 43.06 * Math.PI / 180
        Assert.Equal((1 - Math.Log(Math.Tan(r) + 1 / Math.Cos(r)) / Math.PI) / 2 * 32768, Google.lY(43.06, 15), 3)
    End Sub

    ''' <summary>A red 256-px tile with some noise, so it is over the 200 bytes the renderer asks.</summary>
    Private Sub SaveTile(ByVal file As String)
        Using t As New Bitmap(256, 256)
            Using g As Graphics = Graphics.FromImage(t)
                g.Clear(Color.Red)
            End Using
            ' A fixed seed gives the same tile bytes every run; the noise in the top 8 rows stops
            ' the PNG from compressing below the size the renderer needs.
            Dim rnd As New Random(1)
            For i As Integer = 0 To 255
                t.SetPixel(i, rnd.Next(0, 8), Color.FromArgb(255, 255, rnd.Next(256), 0))
            Next
            t.Save(file, Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>Black sheet pixels are drawn in Button24's colour (orange).</summary>
    Private Function IsSheet(ByVal c As Color) As Boolean
        ' Alpha above 200 excludes half-transparent pixels, and the channel ranges accept orange
        ' while rejecting black, red and white.
        Return c.A > 200 And c.R > 200 And c.G > 90 And c.G < 170 And c.B < 60
    End Function

End Class
