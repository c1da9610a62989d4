' Map view through Form2 as the program joins it, and the rules those jobs rest on:
' tile numbers from a position and a zoom, and screen pixel to map position.
Public Class MapViewTests

    ''' <summary>Raises a control's event (Click, MouseMove ...) as the user's action does.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod("On" & name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>
    ''' Runs body on the UI thread from the start view (地図なし, 全道 around the start centre of
    ''' pasdt.txt) and draws that view again afterwards, as the other tests expect it.
    ''' </summary>
    Private Shared Sub OnStartView(ByVal body As Action)
        StartProgram()
        OnUi(Sub()
                 StartView()
                 Try
                     body()
                 Finally
                     StartView()
                 End Try
             End Sub)
    End Sub

    Private Shared Sub StartView()
        Form2.G3D_Click(Form2.G3D(2), EventArgs.Empty)
        Form2.Option1(0).Checked = True
        XE = HPojisyon(1) : YN = HPojisyon(2)
        DNoJp = 0 : xPo = MapSizX / 2 : yPo = MapSizY / 2
        Form2.Command1_Click(Form2.Command1, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub MapDisplayShowsTheMapAndShowRecentresOnTheMarkedPoint()
        OnStartView(Sub()
                        Raise(AlreZo.My.MyProject.Forms.Form1.Command2, "Click", EventArgs.Empty)
                        Assert.True(Form2.Visible)
                        Dim E0 As Double = XE, N0 As Double = YN, dx As Double = Xpc, dy As Double = Ypc
                        xPo = MapSizX / 2 + 100 : yPo = MapSizY / 2 - 50
                        Form2.Command1_Click(Form2.Command1, EventArgs.Empty)
                        Assert.Equal(E0 + 100 * dx, XE, 6)
                        Assert.Equal(N0 + 50 * dy, YN, 6)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ScaleChoiceFramesItsPartAndShowDrawsItAtThatScale()
        OnStartView(Sub()
                        Form2.Option1(3).Checked = True
                        Assert.Equal(3S, Sizu)
                        Assert.True(Form2.Shape2.Visible And Form2.Command1.Enabled)
                        ' Three levels up: an eighth of the map each way, centred on the point to show.
                        Assert.InRange(Form2.Shape2.Width, 137, 138)
                        Assert.Equal(100S, Form2.Shape2.Height)
                        Assert.InRange(Form2.Shape2.Left + Form2.Shape2.Width / 2 - xPo, -1, 1)
                        Dim E As Double = XE + (xPo - MapSizX / 2) * Xpc
                        Form2.Command1.PerformClick()
                        Assert.Equal(3S, MapSiz)
                        Assert.False(Form2.Shape2.Visible Or Form2.Command1.Enabled)
                        Assert.Equal(E, XE, 6)
                        ' Z10 without a tile map: 0.82' per 560 px at the 1/80万 level, doubled per level below it.
                        Assert.Equal(0.82 / 60 / 560 * 2 ^ 5, Xpc, 12)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ArrowMovesTheCentreByHalfTheMap()
        OnStartView(Sub()
                        Dim E0 As Double = XE, N0 As Double = YN
                        Raise(Form2.Image1(5), "Click", EventArgs.Empty)
                        Assert.Equal(E0 - MapSizX / 2 * Xpc, XE, 6)
                        Assert.Equal(N0, YN, 6)
                    End Sub)
    End Sub

    <Fact>
    Public Sub MapSizeSizesThePicture()
        OnStartView(Sub()
                        Form2.MapBic_Click(Form2.MapBic(1), EventArgs.Empty)
                        Assert.Equal(New Size(1604, 1204), Form2.Picture1.Size)
                        Form2.MapBic_Click(Form2.MapBic(0), EventArgs.Empty)
                        Assert.Equal(New Size(1104, 804), Form2.Picture1.Size)
                    End Sub)
    End Sub

    <Fact>
    Public Sub NarrowWindowResizesWithoutError()
        OnStartView(Sub()
                        ' At a width of 645 the title gets 45 - 50 spaces, that is none. A resize runs in the
                        ' window's message handling, which hands what it throws to Application.ThreadException.
                        Dim err As Exception = Nothing
                        Dim h As Threading.ThreadExceptionEventHandler = Sub(s, a) err = a.Exception
                        Dim w As Integer = Form2.Width
                        AddHandler Application.ThreadException, h
                        Form2.Width = 645
                        RemoveHandler Application.ThreadException, h
                        ' Back at the start width the wider map is chosen; the start's map size is put back.
                        Form2.Width = w
                        Form2.MapBic_Click(Form2.MapBic(0), EventArgs.Empty)
                        Assert.Null(err)
                    End Sub)
    End Sub

    <Fact>
    Public Sub TileLayerComposesTheViewFromTheTileHelper()
        OnStartView(Sub()
                        Dim mode As String = CommandL, cwd As String = Environment.CurrentDirectory
                        ' Mode word K: tiles come through MDS2.exe, which writes them where the program runs.
                        CommandL = "K" : Environment.CurrentDirectory = DataDir
                        Try
                            Form2.G3D_Click(Form2.G3D(16), EventArgs.Empty)
                            Dim z As Short = Sizu + 7 - 1
                            Dim tile As String = "F12Z" & z & "X" & Int(Google.lX(MxE + D_Gps(0), z)) & "Y" & Int(Google.lY(MyN + D_Gps(1), z)) & ".png"
                            Assert.True(File.Exists(Path.Combine(DataDir, tile)), tile)
                            Assert.Equal(New Size(MapSizX, MapSizY), Form2.Panel1.BackgroundImage.Size)
                            ' 最新地図を取得: the cached tiles of the view are fetched again.
                            Dim t0 As Date = File.GetLastWriteTime(Path.Combine(DataDir, tile))
                            Threading.Thread.Sleep(1100)
                            Form2.地図更新ToolStripMenuItem.PerformClick()
                            Assert.True(File.GetLastWriteTime(Path.Combine(DataDir, tile)) > t0)
                        Finally
                            CommandL = mode : Environment.CurrentDirectory = cwd
                            Form2.地図更新ToolStripMenuItem.Checked = False
                        End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub MapColourAndGreyOutline()
        OnStartView(Sub()
                        Form2.MapCol_Click(Form2.MapCol(0), EventArgs.Empty)
                        Assert.Equal(0S, MapColor)
                        Assert.True(Form2.MapCol(0).Checked And Not Form2.MapCol(1).Checked)
                        Form2.MapCol_Click(Form2.MapCol(1), EventArgs.Empty)
                        ' 地図のグレー化: a 3-px band of the house-map colour keeps only its grey edges.
                        Dim map As New Bitmap(MapSizX + 4, MapSizY + 4)
                        Using g As Graphics = Graphics.FromImage(map)
                            g.Clear(Color.White)
                            g.FillRectangle(New SolidBrush(Color.FromArgb(255, 230, 190)), 0, 100, map.Width, 3)
                        End Using
                        Form2.Panel1.BackgroundImage = map
                        Form2.Epaste_Click(Form2.Epaste(0), EventArgs.Empty)
                        Assert.Equal(Color.FromArgb(100, 100, 100).ToArgb(), map.GetPixel(50, 100).ToArgb())
                        Assert.Equal(Color.White.ToArgb(), map.GetPixel(50, 101).ToArgb())
                        Assert.Equal(Color.FromArgb(100, 100, 100).ToArgb(), map.GetPixel(50, 103).ToArgb())
                    End Sub)
    End Sub

    <Fact>
    Public Sub TileNumbersFromPositionAndZoom()
        Assert.Equal(14624, CInt(Int(Google.lX(141.35, 14))))
        Assert.Equal(6016, CInt(Int(Google.lY(43.06, 14))))
        Assert.Equal(116999, CInt(Int(Google.lX(141.35, 17))))
        Assert.Equal(48132, CInt(Int(Google.lY(43.06, 17))))
        ' A tile's north-west corner, back in degrees, lies just north-west of the point.
        Assert.InRange(141.35 - Google.MapX(14624, 14), 0, 360 / 2 ^ 14)
        Assert.InRange(Google.MapY(6016, 14) - 43.06, 0, 0.02)
    End Sub

    <Fact>
    Public Sub PositionUnderTheCursorIsWhereShowCentres()
        OnStartView(Sub()
                        Dim g0 As Double = D_Gps(0), g1 As Double = D_Gps(1)
                        Raise(Form2.Picture1, "MouseMove", New MouseEventArgs(MouseButtons.None, 0, MapSizX \ 2 + 200, MapSizY \ 2 - 100, 0))
                        Dim w() As String = Split(Mid(Form2.LBW.Text, 3), ",WN")
                        DNoJp = 0 : xPo = MapSizX \ 2 + 200 : yPo = MapSizY \ 2 - 100
                        Form2.Command1_Click(Form2.Command1, EventArgs.Empty)
                        ' LBW shows 5 decimals.
                        Assert.InRange(Val(w(0)) - g0 - XE, -0.00001, 0.00001)
                        Assert.InRange(Val(w(1)) - g1 - YN, -0.00001, 0.00001)
                    End Sub)
    End Sub

End Class
