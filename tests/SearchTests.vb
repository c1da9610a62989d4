' Search jobs: pole and switch number, degrees/minutes/seconds, geotagged JPEG,
' plane-rectangular coordinates, datum method, run through Form2 as the user does.
Public Class SearchTests
    Implements IDisposable

    ''' <summary>Each search moves the map: after each test the map is drawn again on the
    ''' start view (141.35E 43.06N) and the search mark is cleared, for the tests that follow.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub()
                 If XE = 0 Then Return
                 JyX = 141.35 : JyY = 43.06
                 DNoJp = 2
                 Hyouji()
                 DNoJp = 0
                 JyX = 0 : JyY = 0
             End Sub)
    End Sub

    <Fact>
    Public Sub PoleNumberJumpsToThePole()
        StartProgram()
        OnUi(Sub()
                 If Not Form2.ENo.Checked Then Form2.ENo_Click(Form2.ENo, EventArgs.Empty)
                 ' 414277-220000 is the pole at 141.34E 43.06N (the first pole of the spans).
                 Form2.Text1(0).Text = "414277-220000"
                 Assert.Equal("414277", Form2.Text1(0).Text)
                 Assert.Equal("220000", Form2.Text1(1).Text)
                 Assert.True(Form2.Command2.Enabled)
                 Form2.Command2_Click(Form2.Command2, EventArgs.Empty)
                 Assert.Equal(141.34, XE, 4)
                 Assert.Equal(43.06, YN, 4)
                 ' DNoPoint marked the pole at the centre of the map.
                 Assert.InRange(KenPoXY(0), -1, 1)
                 Assert.InRange(KenPoXY(1), -1, 1)
                 Form2.ENo_Click(Form2.ENo, EventArgs.Empty)
             End Sub)
    End Sub

    <Fact>
    Public Sub SwitchNumberJumpsToTheSwitch()
        StartProgram()
        OnUi(Sub()
                 If Not Form2.HiKai(0).Checked Then Form2.HiKai_Click(Form2.HiKai(0), EventArgs.Empty)
                 Assert.True(Form2.KNoJp.Enabled)
                 Form2.KNoJp_Click(Form2.KNoJp, EventArgs.Empty)
                 ' Text3 keeps the last four characters.
                 Form2.Text3.Text = "XA001"
                 Assert.Equal("A001", Form2.Text3.Text)
                 Form2.Command4_Click(Form2.Command4, EventArgs.Empty)
                 Assert.Equal(141.345, JyX, 4)
                 Assert.Equal(43.06, JyY, 4)
                 Assert.Equal(141.345, XE, 4)
                 Assert.Equal(43.06, YN, 4)
                 Form2.KNoJp_Click(Form2.KNoJp, EventArgs.Empty)
             End Sub)
    End Sub

    <Fact>
    Public Sub DegreesMinutesSecondsJumpToThePoint()
        StartProgram()
        OnUi(Sub()
                 Form2.IdoKeido(1).Checked = False
                 Form2.IdoKeido(0).Checked = True
                 Dim t() As String = {"141", "21", "36", "43", "3", "0"}
                 For i As Short = 0 To 5
                     Form2.Text8(i).Text = t(i)
                 Next
                 Form2.Command19_Click(Form2.Command19, EventArgs.Empty)
                 Assert.Equal(141.36, XE, 5)
                 Assert.Equal(43.05, YN, 5)
                 ' 世界測地: the point is turned into the map's datum first.
                 Form2.IdoKeido(0).Checked = False
                 Form2.IdoKeido(1).Checked = True
                 Form2.Command19_Click(Form2.Command19, EventArgs.Empty)
                 Assert.Equal(平面直角座標変換.日本測地変換X(43.05, 141.36), XE, 5)
                 Assert.Equal(平面直角座標変換.日本測地変換Y(43.05, 141.36), YN, 5)
                 Assert.InRange(XE - 141.36, 0.002, 0.006)
                 Assert.InRange(YN - 43.05, -0.004, -0.001)
                 Form2.IdoKeido(1).Checked = False
             End Sub)
    End Sub

    <Fact>
    Public Sub GeotaggedJpegDropJumpsToThePhoto()
        StartProgram()
        ' A JPEG whose EXIF GPS block says 43°3'36"N 141°21'0"E.
        File.WriteAllBytes(Path.Combine(DataDir, "gps.jpg"), GpsJpeg({43, 1, 3, 1, 3600, 100}, {141, 1, 21, 1, 0, 1}))
        ' The same photo cut short in its GPS block: no position, and the next photo still reads.
        File.WriteAllBytes(Path.Combine(DataDir, "cut.jpg"), GpsJpeg({43, 1, 3, 1, 3600, 100}, {141, 1, 21, 1, 0, 1}).Take(60).ToArray())
        OnUi(Sub()
                 Assert.Equal(0, 平面直角座標変換.JPG_GPS(Path.Combine(DataDir, "cut.jpg")).x)
                 Dim p As 平面直角座標変換.PotoGPS = 平面直角座標変換.JPG_GPS(Path.Combine(DataDir, "gps.jpg"))
                 Assert.Equal(平面直角座標変換.日本測地変換X(43.06, 141.35), p.x, 6)
                 Assert.Equal(平面直角座標変換.日本測地変換Y(43.06, 141.35), p.y, 6)
                 Form2.JPG_DRG_Mov.Checked = True
                 Dim d As New DataObject(DataFormats.FileDrop, New String() {Path.Combine(DataDir, "gps.jpg")})
                 Dim e As New DragEventArgs(d, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
                 GetType(Control).GetMethod("OnDragEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form2, New Object() {e})
                 Form2.JPG_DRG_Mov.Checked = False
                 Assert.Equal(p.x, XE, 5)
                 Assert.Equal(p.y, YN, 5)
             End Sub)
    End Sub

    <Fact>
    Public Sub PlaneRectangularZone12SearchGivesKnownLatitudeLongitude()
        StartProgram()
        OnUi(Sub()
                 Form2.CheckBox1.Checked = False
                 ' Pasting "zone X Y" into 系番号 searches at once (Tokyo datum, Bessel).
                 Form2.Text6(0).Text = "12 -100000 -50000"
                 Assert.Equal(141.635698571, JyX, 6)
                 Assert.Equal(43.098099968, JyY, 6)
                 Assert.Equal(JyX, XE, 5)
                 Assert.Equal(JyY, YN, 5)
             End Sub)
        ' The world datum (GRS80) formulas.
        Assert.Equal(43.098199511, 平面直角座標変換.φ(12, -100000, -50000, 1), 6)
        Assert.Equal(141.63577171, 平面直角座標変換.λ(12, -100000, -50000, 1), 6)
    End Sub

    <Fact>
    Public Sub EachDatumMethodGivesItsOwnShift()
        StartProgram()
        Try
            OnUi(Sub()
                     ' A grid with one cell, the one under the map's centre: +0.0024 latitude, -0.0037 longitude.
                     WriteDat(DataDir, "TKJ2_600.dat", 2I, New Integer() {100, 座標変換.NZUYo(XE, YN), 200000},
                              New Single(,) {{0, 0}, {0.0024, -0.0037}, {0, 0}})
                     座標変換.TYJ_N = 0
                     Dim shifts As New Collections.Generic.List(Of String)
                     For Each item As ToolStripMenuItem In {Form2.一次式ToolStripMenuItem, Form2.Molodensky式ToolStripMenuItem, Form2.TKY2JGDToolStripMenuItem}
                         item.PerformClick()
                         Assert.True(item.Checked)
                         Assert.Equal(item.Text, CStr(IIf(Form2.一次式ToolStripMenuItem.Checked, "一次式", "")) &
                                      CStr(IIf(Form2.Molodensky式ToolStripMenuItem.Checked, "Molodensky式", "")) &
                                      CStr(IIf(Form2.TKY2JGDToolStripMenuItem.Checked, "TKY2JGD", "")))
                         ' The map was drawn again with the new shift.
                         Assert.Equal(平面直角座標変換.世界座標変換X(YN, XE) - XE, D_Gps(0), 9)
                         Assert.Equal(平面直角座標変換.世界座標変換Y(YN, XE) - YN, D_Gps(1), 9)
                         shifts.Add(Format(D_Gps(0), "0.00000") & "," & Format(D_Gps(1), "0.00000"))
                     Next
                     Assert.NotEqual(shifts(0), shifts(1))
                     Assert.NotEqual(shifts(1), shifts(2))
                     Assert.NotEqual(shifts(0), shifts(2))
                     Assert.Equal("-0.00370,0.00240", shifts(2))
                 End Sub)
        Finally
            WriteDat(DataDir, "TKJ2_600.dat", 0I, New Integer() {0}, New Single(1) {})
            座標変換.TYJ_N = 0
        End Try
    End Sub

    <Fact>
    Public Sub DatumGridLookup()
        ' Cells are 1/80 degree of longitude by 1/120 degree of latitude, 600 to a row from 41.33N.
        Assert.Equal(20 * 600 + 40, 座標変換.NZUYo(139.5, 41.5))
        Assert.Equal(139.5, 座標変換.NZUYO_X(12040), 9)
        Assert.Equal(41.5, 座標変換.NZUYO_Y(12040), 9)
        StartProgram()
        WriteDat(DataDir, "TKJ2_600.dat", 3I, New Integer() {5, 12040, 12041, 90000},
                 New Single(,) {{0, 0}, {0.001, 0.002}, {0.003, 0.004}, {0, 0}})
        座標変換.TYJ_N = 0
        Try
            Assert.Equal(0.003F, 座標変換.TYJ2_Dxy(139.52, 41.5, 0))
            Assert.Equal(0.004F, 座標変換.TYJ2_Dxy(139.52, 41.5, 1))
            Assert.Equal(0.001F, 座標変換.TYJ2_Dxy(139.5, 41.5, 0))
            ' A cell not in the grid gives no shift.
            Assert.Equal(0F, 座標変換.TYJ2_Dxy(142, 43, 0))
        Finally
            WriteDat(DataDir, "TKJ2_600.dat", 0I, New Integer() {0}, New Single(1) {})
            座標変換.TYJ_N = 0
        End Try
    End Sub

    <Fact>
    Public Sub XYReadoutStepsTheZoneAndShowsMetres()
        StartProgram()
        OnUi(Sub()
                 Dim move As Reflection.MethodInfo = GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                 Dim zones As New Collections.Generic.List(Of String)
                 For i As Integer = 0 To 3
                     If i > 0 Then Form2.MD_Click(Form2.MD, EventArgs.Empty)
                     move.Invoke(Form2.Picture1, New Object() {New MouseEventArgs(MouseButtons.None, 0, MapSizX \ 2 + i, MapSizY \ 2, 0)})
                     zones.Add(Split(Form2.MD.Text, "/")(0))
                     Assert.Matches("^\d+/X=-?\d+\.\d{3}/Y=-?\d+\.\d{3}$", Form2.MD.Text)
                 Next
                 Assert.Equal({"12", "13", "11", "12"}, zones.ToArray())
             End Sub)
    End Sub

    ''' <summary>A small JPEG: SOI, an APP1 Exif block (little-endian TIFF, IFD0 with the GPS
    ''' pointer, GPS IFD with latitude and longitude as three rationals each), EOI.</summary>
    <Fact>
    Public Sub CoordinateCopyPutsLongitudeAndLatitudeOnTheClipboard()
        StartProgram()
        OnUi(Sub()
                 ' LBW holds the world-datum position of the cursor, as the map's mouse move writes it.
                 Form2.LBW.Text = "WE141.34628,WN43.06386"
                 Form2.座標コピーToolStripMenuItem.PerformClick()
                 Assert.Equal("141.34628" & vbTab & "43.06386", Clipboard.GetText())
             End Sub)
    End Sub

    <Fact>
    Public Sub LowButtonShowsItsCaption()
        ' Mono draws no caption line that the room inside the button does not hold: "ＭＳ Ｐゴシック"
        ' must resolve to a font whose line fits the designers' 19 px buttons (.ci/run).
        StartProgram()
        OnUi(Sub()
                 Dim b As Button = Form2.Command13(0)
                 Dim shown As New Bitmap(b.Width, b.Height), blank As New Bitmap(b.Width, b.Height)
                 b.DrawToBitmap(shown, New Rectangle(0, 0, b.Width, b.Height))
                 Dim caption As String = b.Text
                 b.Text = ""
                 b.DrawToBitmap(blank, New Rectangle(0, 0, b.Width, b.Height))
                 b.Text = caption
                 Assert.Contains(Enumerable.Range(0, b.Width * b.Height), Function(k) shown.GetPixel(k Mod b.Width, k \ b.Width) <> blank.GetPixel(k Mod b.Width, k \ b.Width))
             End Sub)
    End Sub

    Private Function GpsJpeg(ByVal lat() As Integer, ByVal lon() As Integer) As Byte()
        Dim t As New MemoryStream()
        Dim w As New BinaryWriter(t)
        w.Write(New Byte() {AscW("I"), AscW("I"), 42, 0}) : w.Write(8)
        w.Write(CShort(1)) : w.Write(CUShort(&H8825)) : w.Write(CShort(4)) : w.Write(1) : w.Write(26) : w.Write(0)
        ' GPS IFD at 26: four entries, then the rationals at 80 and 104.
        w.Write(CShort(4))
        w.Write(CShort(1)) : w.Write(CShort(2)) : w.Write(2) : w.Write(AscW("N"))
        w.Write(CShort(2)) : w.Write(CShort(5)) : w.Write(3) : w.Write(80)
        w.Write(CShort(3)) : w.Write(CShort(2)) : w.Write(2) : w.Write(AscW("E"))
        w.Write(CShort(4)) : w.Write(CShort(5)) : w.Write(3) : w.Write(104)
        w.Write(0)
        For Each v As Integer In lat : w.Write(v) : Next
        For Each v As Integer In lon : w.Write(v) : Next
        Dim tiff() As Byte = t.ToArray()
        Dim o As New MemoryStream()
        o.Write(New Byte() {&HFF, &HD8, &HFF, &HE1}, 0, 4)
        Dim n As Integer = tiff.Length + 8
        o.WriteByte(CByte(n \ 256)) : o.WriteByte(CByte(n Mod 256))
        o.Write(New Byte() {AscW("E"), AscW("x"), AscW("i"), AscW("f"), 0, 0}, 0, 6)
        o.Write(tiff, 0, tiff.Length)
        o.Write(New Byte() {&HFF, &HD9}, 0, 2)
        Return o.ToArray()
    End Function

End Class
