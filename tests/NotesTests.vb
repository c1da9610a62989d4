' Notes, KML track, GPS sentences, image output and maintenance points, through Form2's
' own handlers on the started program. Dialogs the handlers open are answered as a user would.
Public Class NotesTests

    ''' <summary>Runs body on the UI thread; a timer answers the modal dialogs it opens: a file
    ''' dialog gets fileName and its Open/Save button, a message box the button captioned answer.</summary>
    Private Shared Sub Answered(ByVal fileName As String, ByVal answer As String, ByVal body As Action)
        OnUi(Sub()
                 Dim t As New Timer With {.Interval = 200}
                 AddHandler t.Tick, Sub()
                                        For Each f As Form In Linq.Enumerable.ToArray(Linq.Enumerable.Cast(Of Form)(Application.OpenForms))
                                            If Not f.Modal Then Continue For
                                            Dim fileBox = Linq.Enumerable.FirstOrDefault(Linq.Enumerable.OfType(Of ComboBox)(f.Controls), Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                            If fileBox IsNot Nothing Then
                                                fileBox.Text = fileName
                                                CType(f.AcceptButton, Button).PerformClick()
                                            Else
                                                For Each b As Button In Linq.Enumerable.OfType(Of Button)(f.Controls)
                                                    If b.Text = answer Then b.PerformClick()
                                                Next
                                            End If
                                        Next
                                    End Sub
                 t.Start()
                 Try
                     body()
                 Finally
                     t.Dispose()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub NoteIsRegisteredSavedReadBackAndDeleted()
        StartProgram()
        Dim dat As String = Path.Combine(DataDir, "Fusen.dat")
        OnUi(Sub()
                 ' 付箋入力: the cross at the map centre, Command14 opens 付箋登録 with that point.
                 Form2.Kei(3).Checked = True
                 Form2.GroupBox1.Tag = -1
                 Form2.Shape3_Mov(CShort(MapSizX / 2), CShort(MapSizY / 2), True)
                 Form2.Command14.PerformClick()
                 Assert.True(Form2.GroupBox1.Visible)
                 Form2.TextBox5.Text = "pole 12 check"
                 Form2.Button7_Click(Form2.Button7, EventArgs.Empty)
                 Assert.False(Form2.GroupBox1.Visible)
                 Assert.True(File.Exists(dat))
                 ' Read back as the program reads it.
                 FusnN = -2
                 FusenLoed()
                 Assert.Equal(0, FusnN)
                 Assert.Equal("pole 12 check", FusnDt(0).Msg)
                 Assert.Equal(XE - 142, FusnDt(0).x, 3)
                 Assert.Equal(YN - 42, FusnDt(0).y, 3)
                 ' Right click on it opens it with Tag = its index; 削除 removes the last note and the file.
                 Form2.GroupBox1.Tag = 0
                 Form2.Button8_Click(Form2.Button8, EventArgs.Empty)
                 Assert.Equal(-1, FusnN)
                 Assert.False(File.Exists(dat))
             End Sub)
    End Sub

    <Fact>
    Public Sub KmlTrackPointsBecomeTheDrawnTrack()
        StartProgram()
        Dim kml As String = Path.Combine(DataDir, "track.kml")
        ' The last point lies far off the map, as after a gap in the track.
        File.WriteAllText(kml, "<?xml version=""1.0""?><kml xmlns=""http://www.opengis.net/kml/2.2""><Placemark><LineString><coordinates>" &
                          "141.3500,43.0600,30 141.3510,43.0605,35" & vbLf & "143.3520,44.0610,40</coordinates></LineString></Placemark></kml>")
        OnUi(Sub() View(10, 141.351, 43.0605))
        Answered(kml, "", Sub() Form2.KMLファイル読込_Click(Form2.KMLファイル読込, EventArgs.Empty))
        OnUi(Sub()
                 ' World-datum lon/lat stored with the 142/42 offsets, Kml_N the last index.
                 Assert.Equal(2, Kml_N)
                 Assert.Equal(141.351 - 142, Kml_XY(1).x, 4)
                 Assert.Equal(43.0605 - 42, Kml_XY(1).y, 4)
                 Assert.Equal(40, Kml_XY(2).H)
                 Kml_N = 0
                 Home()
             End Sub)
    End Sub

    <Fact>
    Public Sub KmlTrackAfterAFlightLogHasNoTime()
        StartProgram()
        Dim kml As String = Path.Combine(DataDir, "track2.kml")
        File.WriteAllText(kml, "<?xml version=""1.0""?><kml xmlns=""http://www.opengis.net/kml/2.2""><Placemark><LineString><coordinates>" &
                          "141.3500,43.0600,30 141.3510,43.0605,35</coordinates></LineString></Placemark></kml>")
        OnUi(Sub()
                 ' A flight log left timed points (ドローン飛行データ表示).
                 ReDim Kml_XY(2)
                 Kml_XY(0).T = #2024-05-01 10:00:00# : Kml_XY(0).S = 3
                 Kml_N = 2
             End Sub)
        Answered(kml, "", Sub() Form2.KMLファイル読込_Click(Form2.KMLファイル読込, EventArgs.Empty))
        OnUi(Sub()
                 Assert.Equal(1, Kml_N)
                 ' The hover shows a time only where Year(Kml_XY(0).T) > 1.
                 Assert.Equal(1, Year(Kml_XY(0).T))
                 Assert.Equal(0, Kml_XY(0).S)
                 Kml_N = 0
             End Sub)
    End Sub

    <Fact>
    Public Sub NoteMarkShowsOnTheMap()
        StartProgram()
        OnUi(Sub()
                 ' One note at the map centre; 付箋表示 draws its mark above and left of the point.
                 ReDim FusnDt(0)
                 FusnDt(0).x = XE - 142 : FusnDt(0).y = YN - 42 : FusnDt(0).Msg = "mark" : FusnDt(0).URL = ""
                 FusnN = 0
                 Form2.FusenMe.Checked = True
                 ' A map zoom (Z8) is chosen; none is drawn yet at the start without a map.
                 Dim siz As Short = MapSiz
                 MapSiz = 8
                 Dim g As Graphics = Form2.AutoGraphics(Form2.Picture1)
                 g.Clear(Color.White)
                 g.Dispose()
                 FusenPR()
                 Dim px As Color = CType(Form2.Picture1.Image, Bitmap).GetPixel(CInt(MapSizX / 2) - 8, CInt(MapSizY / 2) - 8)
                 Form2.FusenMe.Checked = False
                 FusnN = -2
                 MapSiz = siz
                 Assert.NotEqual(Color.White.ToArgb(), px.ToArgb())
             End Sub)
    End Sub

    <Fact>
    Public Sub NmeaChecksumAndPositionRules()
        ' The body between "$" and "*" XORs to the two hex digits; ddmm.mmm becomes degrees.
        Dim gga As String = "GPGGA,123519,4807.038,N,01131.000,E,1,08,0.9,545.4,M,46.9,M,,"
        Dim rmc As String = "GPRMC,123519,A,4807.038,N,01131.000,E,022.4,084.4,230394,003.1,W"
        StartProgram()
        OnUi(Sub()
                 Assert.Equal(&H47, Form2.BCC(gga))
                 Assert.Equal(&H6A, Form2.BCC(rmc))
                 Assert.NotEqual(&H47, Form2.BCC(gga.Replace("4807", "4808")))
                 Assert.Equal(48.1173, Form2.IDO(4807.038), 4)
                 Assert.Equal(11.516667, Form2.IDO(1131.0), 5)
             End Sub)
    End Sub

    <Fact>
    Public Sub GpsOnAPortThatDoesNotOpenStaysOff()
        StartProgram()
        Dim port As String = Nothing
        OnUi(Sub()
                 port = Form2.SerialPort1.PortName
                 Form2.SerialPort1.PortName = Path.Combine(DataDir, "no-receiver")
             End Sub)
        Answered("", "OK", Sub() Form2.現在位置表示ToolStripMenuItem_Click(Form2.現在位置表示ToolStripMenuItem, EventArgs.Empty))
        OnUi(Sub()
                 Form2.SerialPort1.PortName = port
                 Assert.False(Form2.現在位置表示ToolStripMenuItem.Checked)
                 Assert.False(Form2.GPSTimer.Enabled)
                 Assert.False(Form2.中心移動ToolStripMenuItem.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub SavedPngAndLegendFreeCopyHaveTheMapSize()
        StartProgram()
        Dim png As String = Path.Combine(DataDir, "map.png")
        ' A background map as a map source leaves it (地図なし leaves none).
        OnUi(Sub() Form2.Panel1.BackgroundImage = New Bitmap(CInt(MapSizX), CInt(MapSizY)))
        Answered(png, "No", Sub() Form2.PSave_Click(Form2.PSave(1), EventArgs.Empty))
        Using img As Image = Image.FromFile(png)
            Assert.Equal(CInt(MapSizX), img.Width)
            Assert.Equal(CInt(MapSizY), img.Height)
        End Using
        OnUi(Sub()
                 Form2.ECopy_Click(Form2.凡例なしToolStripMenuItem, EventArgs.Empty)
                 ' The composite goes to the clipboard (Mono does not read images back from it).
                 Assert.Equal(CInt(MapSizX), Form2.Picture4.Width)
                 Assert.Equal(CInt(MapSizY), Form2.Picture4.Height)
                 Form2.Panel1.BackgroundImage = Nothing
             End Sub)
    End Sub

    <Fact>
    Public Sub CopyAndSavedPngEmbedTheSideLegends()
        StartProgram()
        Dim shown() As Boolean = Nothing
        OnUi(Sub()
                 Form2.Panel1.BackgroundImage = New Bitmap(CInt(MapSizX), CInt(MapSizY))
                 shown = New Boolean() {Form2.Picture3.Visible, Form2.Picture2_0.Visible, Form2.Picture2_1.Visible}
             End Sub)
        Try
            ' Without the symbol legend: the side legend Picture2_0, then Picture2_1 (色分けあり, the start's choice).
            For i As Integer = 0 To 1
                Dim coloured As Boolean = (i = 1), legend As PictureBox = Nothing
                Dim png As String = Path.Combine(DataDir, "legend" & i & ".png")
                OnUi(Sub()
                         Form2.Picture3.Visible = False : Form2.Picture2_0.Visible = Not coloured : Form2.Picture2_1.Visible = coloured
                         legend = If(coloured, Form2.Picture2_1, Form2.Picture2_0)
                         Form2.ECopy_Click(Form2.ECopy, EventArgs.Empty)
                     End Sub)
                ' 凡例を埋め込みますか？ → はい: the legend goes into the image's lower right.
                Answered(png, "Yes", Sub() Form2.PSave_Click(Form2.PSave(1), EventArgs.Empty))
                Using img As New Bitmap(png)
                    OnUi(Sub() Assert.Equal(CType(legend.Image, Bitmap).GetPixel(30, 60).ToArgb(), img.GetPixel(img.Width - legend.Width + 30, img.Height - legend.Height + 60).ToArgb()))
                End Using
            Next
        Finally
            OnUi(Sub()
                     Form2.Picture3.Visible = shown(0) : Form2.Picture2_0.Visible = shown(1) : Form2.Picture2_1.Visible = shown(2)
                     Form2.Panel1.BackgroundImage = Nothing
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub MaintenancePointsAreReadAndDrawn()
        StartProgram()
        Dim dat As String = Path.Combine(DataDir, "points.dat")
        WritePoints(dat, New Single() {141.35 - 142, 43.06 - 42, 141.351 - 142, 43.061 - 42})
        Answered(dat, "", Sub() Form2.PDtLood_Click(Form2.PDtLood, EventArgs.Empty))
        OnUi(Sub()
                 Assert.Equal(1, HoDTMax)
                 Assert.Equal("high", HCol(2))
                 Assert.Equal(34, HColDT(3))
                 Assert.Equal("second", HTxtDT(1).DT.TrimEnd())
                 Assert.Equal("Test points", HDTName.TrimEnd())
                 Assert.Equal("o+", Keijyou.TrimEnd())
                 Assert.Equal("cross", KeijyouName(1).DT.TrimEnd())
                 ' ポイント情報(マーク) is on and both points lie in the view.
                 Assert.True(Form2.HPoint(0).Checked)
                 Assert.Equal(1, HPointN)
                 Form2.HPoint_Click(Form2.HPoint(0), EventArgs.Empty)
                 ' With the pole corrections (on from the start): point 0 on the first corrected
                 ' pole, point 1 0.02 east of it.
                 WritePoints(dat, New Single() {座標補正.XY(2), 座標補正.XY(3), 座標補正.XY(2) + 0.02F, 座標補正.XY(3)})
             End Sub)
        Answered(dat, "", Sub() Form2.PDtLood_Click(Form2.PDtLood, EventArgs.Empty))
        OnUi(Sub()
                 ' That pole shifted and point 0 off the map: point 1 is found at its own place.
                 座標補正.XYZ(2) = 8000
                 View(10, HDnxy(2) + 142, HDnxy(3) + 42)
                 Assert.Equal(0, HPointN)
                 ClickAt(HDnxy(2) + 142, HDnxy(3) + 42, "OnMouseMove", MouseButtons.None)
                 Assert.Equal("34,second", Form2.LB3.Text)
                 座標補正.XYZ(2) = 0
                 Form2.HPoint_Click(Form2.HPoint(0), EventArgs.Empty)
                 Home()
             End Sub)
    End Sub

    ''' <summary>A points file of two points at xy: colour names, then positions, number, colour
    ''' and shape of each point, texts, title, shape characters and shape names.</summary>
    Private Shared Sub WritePoints(ByVal dat As String, ByVal xy() As Single)
        Dim n As Integer = FreeFile()
        FileOpen(n, dat, OpenMode.Binary, OpenAccess.Write)
        FilePut(n, CShort(2))
        FilePut(n, New String() {"low", "mid", "high"})
        FilePut(n, 1I)
        FilePut(n, xy)
        FilePut(n, New Short() {12, 0, 1, 34, 2, 0})
        Dim txt(1) As Module1.Str40
        txt(0).DT = "first" : txt(1).DT = "second"
        FilePut(n, txt)
        FilePut(n, "Test points".PadRight(20), -1, True)
        FilePut(n, "o+".PadRight(21), -1, True)
        Dim names(20) As Module1.Str20
        names(0).DT = "circle" : names(1).DT = "cross"
        FilePut(n, names)
        FileClose(n)
    End Sub

End Class
