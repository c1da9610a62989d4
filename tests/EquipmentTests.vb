' Equipment layers through the program's own menus, loaders and drawing, on files
' written into the started program's data folder in the loaders' layouts. Each test puts back
' the menu state it changed.
Public Class EquipmentTests

    ''' <summary>Zooms as the scale buttons and 表示 do: zoom level s, centred on E/N (DNoJp 2).</summary>
    Private Shared Sub ViewAt(ByVal E As Double, ByVal N As Double, ByVal s As Short)
        Sizu = s : JyX = E : JyY = N : DNoJp = 2
        Form2.Command1_Click(Form2.Command1, EventArgs.Empty)
        DNoJp = 0
    End Sub

    ''' <summary>Pixel of a map coordinate: stored values are offsets, lon - 142 and lat - 42.</summary>
    Private Shared Function PxX(ByVal x As Single) As Integer
        Return CInt((x + 142 - (XE - MapSizX / 2 * Xpc)) / Xpc)
    End Function
    Private Shared Function PxY(ByVal y As Single) As Integer
        Return CInt((YN + MapSizY / 2 * Ypc - (y + 42)) / Ypc)
    End Function

    ''' <summary>Raises a mouse event on a control as the window system does.</summary>
    Private Shared Sub Mouse(ByVal c As Control, ByVal what As String, ByVal b As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("On" & what, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance).Invoke(c, New Object() {New MouseEventArgs(b, 1, x, y, 0)})
    End Sub

    ''' <summary>Three spans: two of feeder 123456 (as KouatuSen.dat) and one of 654321 going east,
    ''' with construction years 2000, 2010, 2020 (offsets from 1900).</summary>
    Private Shared Sub WriteK_KouatuSen()
        WriteDat(DataDir, "K_KouatuSen.dat", 2I, New Single() {-0.66, 1.06, -0.65, 1.06, -0.65, 1.06, -0.65, 1.07, -0.65, 1.06, -0.64, 1.06},
                 New Short() {38, 38, 60}, New Integer() {123456, 123456, 654321}, New Short() {0, 0, 0}, New Byte() {1, 1, 1},
                 New Byte() {100, 110, 120})
    End Sub

    <Fact>
    Public Sub HighVoltageIndividualDataAndLowWindPressureLines()
        StartProgram()
        WriteK_KouatuSen()
        ' CL95.dat (95SQ) and CL200.dat (200SQ): count, spans, feeder, length, display, make year, work day.
        WriteDat(DataDir, "CL95.dat", 1I, New Single() {-0.66, 1.06, -0.65, 1.06, -0.65, 1.06, -0.65, 1.07},
                 New Integer() {950001, 950001}, New Short() {10, 10}, New Byte() {1, 1}, New Byte() {95, 95}, New Short() {0, 0})
        WriteDat(DataDir, "CL200.dat", 1I, New Single() {-0.66, 1.06, -0.65, 1.06, -0.65, 1.06, -0.65, 1.07},
                 New Integer() {2000001, 2000001}, New Short() {10, 10}, New Byte() {1, 1}, New Byte() {95, 95}, New Short() {0, 0})
        OnUi(Sub()
                 Dim hih As Boolean = Form2.Hih.Checked
                 Form2.個別管理高圧線データ使用ToolStripMenuItem.PerformClick()
                 Try
                     Assert.Equal(2, HiDtn)
                     Assert.Equal(654321, FedNo(2))
                     Assert.Equal(120, CInt(Sisetu(2)))
                     Assert.True(Form2.Frame14.Visible)
                 Finally
                     Form2.個別管理高圧線データ使用ToolStripMenuItem.PerformClick()
                 End Try
                 Assert.Equal(1, HiDtn)
                 Assert.Equal(123456, FedNo(1))
                 Assert.False(Form2.Frame14.Visible)

                 Form2.SQToolStripMenuItem1.PerformClick()
                 Assert.Equal(1, Lo200N)
                 Assert.Equal(2000001, Lo200Fn(1))
                 Form2.SQToolStripMenuItem.PerformClick()
                 Assert.Equal(1, Lo95N)
                 Assert.Equal(950001, Lo95Fn(1))
                 Assert.True(Form2.Hih.Checked)
                 Assert.False(Form2.SQToolStripMenuItem1.Checked)
                 Form2.SQToolStripMenuItem.PerformClick()
                 Assert.False(Form2.SQToolStripMenuItem.Checked)
                 If Not hih Then Form2.Hih.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub LowVoltageSpansDrawInThePlainColours()
        StartProgram()
        ' TeiatuSen.dat: count, spans (x1, y1, x2, y2), size codes; a code's last digit picks its colour.
        WriteDat(DataDir, "TeiatuSen.dat", 1I, New Single() {-0.652, 1.064, -0.65, 1.064, -0.65, 1.064, -0.648, 1.064, 0}, New Short() {5, 38})
        OnUi(Sub()
                 Dim hih As Boolean = Form2.Hih.Checked
                 If hih Then Form2.Hih.PerformClick()
                 LoDtn = 0
                 ViewAt(141.35, 43.064, 8)
                 ' Without the high-voltage layer, the span whose code ends in 8 is drawn too.
                 Form2.HiLo.PerformClick()
                 Try
                     Assert.Equal(1, LoWN)
                     ' Twelve spans (LoDtn = 11) at a view of 141.5: the easternmost starts 0.002
                     ' west of its edge and runs into it, and is drawn alone.
                     Form2.HiLo.PerformClick()
                     ViewAt(141.5, 43.064, 8)
                     Dim xy(48) As Single
                     For k As Integer = 0 To 11
                         xy(k * 4) = -0.652F : xy(k * 4 + 1) = 1.064F : xy(k * 4 + 2) = -0.65F : xy(k * 4 + 3) = 1.064F
                     Next
                     xy(44) = CSng(XE - MapSizX / 2 * Xpc - 142.002) : xy(46) = xy(44) + 0.004F
                     WriteDat(DataDir, "TeiatuSen.dat", 11I, xy, New Short(11) {})
                     LoDtn = 0
                     Form2.HiLo.PerformClick()
                     Assert.Equal(0, LoWN)
                 Finally
                     Form2.HiLo.PerformClick()
                     If hih Then Form2.Hih.PerformClick()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub TransmissionLinesAndUndergroundRoutes()
        StartProgram()
        ' TetouW.dat: line and tower counts (Double), names, towers per line, towers (x, y, No; world
        ' coordinates), substations, heights. SoKanro.dat: name and route counts (Int16), names,
        ' points per route, points (x, y, No; offsets), column by column.
        Dim towers(2, 1) As Single
        towers(0, 0) = 141.34 : towers(1, 0) = 43.063 : towers(2, 0) = 1
        towers(0, 1) = 141.36 : towers(1, 1) = 43.063 : towers(2, 1) = 2
        WriteDat(DataDir, "TetouW.dat", New Double() {0, 1}, New String() {"66kV TEST"}, New Short() {2}, towers,
                 New Short() {0}, New Single(1, 0) {}, New String() {"SS"}, New Single(1, 1) {})
        Dim route(1, 2) As Single
        route(0, 0) = -0.655 : route(0, 1) = 1.058 : route(0, 2) = 1
        route(1, 0) = -0.645 : route(1, 1) = 1.058 : route(1, 2) = 2
        WriteDat(DataDir, "SoKanro.dat", New Short() {0, 1}, New String() {"66kV TEST"}, New Short() {2}, route)
        OnUi(Sub()
                 Dim soChk0 As Short = SoChk, soPas0 As String = SoPas
                 Try
                     ' The settings' transmission-data folder (URLForm: SoChk/SoPas).
                     SoChk = 1 : SoPas = DataDir
                     ViewAt(141.35, 43.06, 8)
                     Form2.Souden.PerformClick()
                     Assert.Equal(1.0, TetoN)
                     Assert.Equal(141.36F, Dt(0, 1))
                     Assert.True(Form2.地中ToolStripMenuItem.Enabled)
                     Form2.地中ToolStripMenuItem.PerformClick()
                     Assert.True(Form2.地中ToolStripMenuItem.Checked)
                     Assert.Equal(1, T_Tou)
                     Form2.地中ToolStripMenuItem.PerformClick()
                     Assert.False(Form2.地中ToolStripMenuItem.Checked)
                     Form2.Souden.PerformClick()
                 Finally
                     SoChk = soChk0 : SoPas = soPas0
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub EarthingLayerLoadsItsRecords()
        StartProgram()
        ' EDtF.dat: 15-byte records X, Y, Syu, Setu, Kubn, R0, R1; no header.
        Using w As New BinaryWriter(File.Create(Path.Combine(DataDir, "EDtF.dat")))
            For Each x As Single In New Single() {-0.652, -0.648}
                w.Write(x) : w.Write(1.06F) : w.Write(CByte(1)) : w.Write(CByte(0)) : w.Write(CByte(0)) : w.Write(CShort(50)) : w.Write(CShort(0))
            Next
        End Using
        OnUi(Sub()
                 ViewAt(141.35, 43.06, 8)
                 Form2.Earth.PerformClick()
                 Assert.True(Form2.Earth.Checked)
                 Assert.Equal(2, EDtN)
                 Assert.Equal(-0.648F, EDt(1).X)
                 Form2.Earth.PerformClick()
                 Assert.False(Form2.Earth.Checked)
             End Sub)
    End Sub

    <Fact>
    Public Sub SupportItemsLoadPolesAndSplicedPoles()
        StartProgram()
        ' Dentyuu.dat: count, x/y, kind, length, year pairs. Keityuu.dat: count, x/y, kind, length.
        WriteDat(DataDir, "Dentyuu.dat", 1I, New Single() {-0.66, 1.06, -0.65, 1.06}, New Byte() {1, 2}, New Short() {12, 14}, New Byte(3) {})
        WriteDat(DataDir, "Keityuu.dat", 1I, New Single() {-0.65, 1.07, -0.64, 1.06}, New Byte() {1, 1}, New Byte() {16, 16})
        OnUi(Sub()
                 Form2.本柱ToolStripMenuItem.PerformClick()
                 Assert.Equal(1, WCPDtN)
                 Assert.True(Form2.支持物ToolStripMenuItem.Checked)
                 Form2.継柱ToolStripMenuItem.PerformClick()
                 Assert.Equal(1, KeiDtN)
                 Assert.Equal(-0.64F, Keixy(2))
                 Form2.本柱ToolStripMenuItem.PerformClick()
                 Assert.True(Form2.支持物ToolStripMenuItem.Checked)
                 Form2.継柱ToolStripMenuItem.PerformClick()
                 Assert.False(Form2.支持物ToolStripMenuItem.Checked)
             End Sub)
    End Sub

    <Fact>
    Public Sub ManholesLoadEveryRecordAndInfoBoxDrags()
        StartProgram()
        ' MH_HH.dat: 22-byte records X, Y, No, owner, D, L, W, H, R; twelve of them.
        Using w As New BinaryWriter(File.Create(Path.Combine(DataDir, "MH_HH.dat")))
            For i As Integer = 1 To 12
                w.Write(-0.66F + i * 0.001F) : w.Write(1.06F) : w.Write(i) : w.Write(CByte(0))
                w.Write(CShort(1)) : w.Write(CShort(2)) : w.Write(CShort(3)) : w.Write(CShort(4)) : w.Write(CByte(0))
            Next
        End Using
        OnUi(Sub()
                 Form2.マンホールハンドホールToolStripMenuItem.PerformClick()
                 Assert.Equal(11, CInt(MHn))
                 Assert.Equal(12, MH(11).No)
                 Form2.マンホールハンドホールToolStripMenuItem.PerformClick()

                 Dim box As PictureBox = Form2.PictureBox8
                 box.Left = 100 : box.Top = 100 : box.Visible = True
                 Mouse(box, "MouseDown", MouseButtons.Left, 5, 5)
                 Mouse(box, "MouseMove", MouseButtons.Left, 15, 25)
                 Assert.Equal(110, box.Left)
                 Assert.Equal(120, box.Top)
                 Mouse(box, "MouseDown", MouseButtons.Right, 5, 5)
                 Assert.False(box.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub FeederExtractionKeepsOnlyThatFeeder()
        StartProgram()
        WriteK_KouatuSen()
        OnUi(Sub()
                 Dim hih As Boolean = Form2.Hih.Checked
                 Form2.個別管理高圧線データ使用ToolStripMenuItem.PerformClick()
                 If Not hih Then Form2.Hih.PerformClick()
                 Try
                     ViewAt(141.35, 43.06, 8)
                     Form2.選択フィーダ以外非表示ToolStripMenuItem.PerformClick()
                     Assert.True(Form2.Frame5.Visible)

                     ' 参照: the picker writes substation code and feeder number into Text2.
                     Dim FedForm As FedForm = AlreZo.My.MyProject.Forms.FedForm
                     Form2.Command6(0).PerformClick()
                     Assert.True(FedForm.Visible)
                     FedForm.List1.SelectedIndex = 6
                     FedForm.Text1.Text = "3"
                     FedForm.Command1(0).PerformClick()
                     Assert.Equal("421653", Form2.Text2.Text)
                     Assert.False(FedForm.Visible)

                     Form2.Text2.Text = "654321"
                     Form2.Command3(0).PerformClick()
                     Assert.Equal(0, HiWN)
                     Assert.Equal(654321, FedNo(HiWnP(2, 0)))
                     Assert.True(Form2.TEIDEN.Enabled)
                     Form2.Command3(1).PerformClick()
                     Assert.Equal(141.355, XE, 3)

                     Form2.Button1.PerformClick()
                     Assert.Equal("", Form2.Text2.Text)
                     Assert.Equal(2, HiWN)
                 Finally
                     If Form2.選択フィーダ以外非表示ToolStripMenuItem.Checked Then Form2.選択フィーダ以外非表示ToolStripMenuItem.PerformClick()
                     Form2.個別管理高圧線データ使用ToolStripMenuItem.PerformClick()
                     If Not hih Then Form2.Hih.PerformClick()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub CursorReadoutsAndNearestLine()
        StartProgram()
        OnUi(Sub()
                 Dim hih As Boolean = Form2.Hih.Checked
                 If Not hih Then Form2.Hih.PerformClick()
                 ViewAt(141.35, 43.06, 8)
                 Dim pic As PictureBox = Form2.Picture1
                 ' Hover: the pole number under the cursor is a coordinate code (Fnx/Fny read it back).
                 Mouse(pic, "MouseMove", MouseButtons.None, PxX(-0.655F), PxY(1.06F))
                 Dim no As String = Form2.LB2.Text
                 Assert.Matches("^\d{6}-\d{6}$", no)
                 Assert.Equal(141.345, Fnx(" " & Mid(no, 1, 6) & Mid(no, 8, 6)), 3)
                 Assert.Equal(43.06, Fny(" " & Mid(no, 1, 6) & Mid(no, 8, 6)), 3)
                 Assert.StartsWith("12/X=", Form2.MD.Text)
                 Form2.MD.PerformClick()
                 Mouse(pic, "MouseMove", MouseButtons.None, PxX(-0.655F) + 1, PxY(1.06F))
                 Assert.StartsWith("13/X=", Form2.MD.Text)
                 Form2.MD.PerformClick()
                 Form2.MD.PerformClick()

                 ' Click 2 px east of the north-going span: that span is picked, not the east-west one.
                 Dim x As Integer = PxX(-0.65F) + 2, y As Integer = PxY(1.065F)
                 Mouse(pic, "MouseDown", MouseButtons.Left, x, y)
                 Mouse(pic, "MouseUp", MouseButtons.Left, x, y)
                 Assert.True(Form2.Line2.Visible)
                 Assert.Equal(CInt(Form2.Line2.X1), CInt(Form2.Line2.X2))
                 Assert.InRange(CInt(Form2.Line2.X1), PxX(-0.65F) - 1, PxX(-0.65F) + 1)
                 Assert.Contains(":F123456:", Form2.LB5.Text)
                 Form2.LB2.PerformClick()
                 Assert.Equal(Mid(Form2.LB2.Text, 1, 6) & Mid(Form2.LB2.Text, 8, 6), Clipboard.GetText())

                 ' A second north-going span on the same poles is drawn 4 px east of the first; a
                 ' click on it picks it there.
                 WriteDat(DataDir, "K_KouatuSen.dat", 1I, New Single() {-0.65, 1.06, -0.65, 1.07, -0.65, 1.06, -0.65, 1.07},
                          New Short() {38, 38}, New Integer() {123456, 123456}, New Short() {0, 0}, New Byte() {1, 1}, New Byte() {100, 110})
                 Form2.個別管理高圧線データ使用ToolStripMenuItem.PerformClick()
                 Try
                     x = PxX(-0.65F) + 4
                     Mouse(pic, "MouseDown", MouseButtons.Left, x, y)
                     Mouse(pic, "MouseUp", MouseButtons.Left, x, y)
                     Assert.True(Form2.Line2.Visible)
                     Assert.InRange(CInt(Form2.Line2.X1), x - 1, x + 1)
                 Finally
                     Form2.個別管理高圧線データ使用ToolStripMenuItem.PerformClick()
                 End Try
                 If Not hih Then Form2.Hih.PerformClick()
             End Sub)
    End Sub

    ''' <summary>A branch data set: one span of feeder 777777 with its switch, load and pole table.</summary>
    Private Shared Sub WriteBranch(ByVal d As String)
        Directory.CreateDirectory(d)
        WriteDat(d, "KouatuSen.dat", 0I, New Single() {-0.6, 1.1, -0.59, 1.1}, New Short() {38}, New Integer() {777777}, New Short() {0}, New Byte() {1})
        WriteDat(d, "HiTeiden.dat", New Byte() {0})
        WriteDat(d, "DNoZure.dat", 1I, New Single(3) {}, New Short(3) {}, New Short(1) {}, New Short(3) {})
        WriteDat(d, "KaiheikiN.dat", 0I, New Single() {-0.595, 1.1}, New Short() {1}, New Integer() {777777}, New String() {"B001"})
        WriteDat(d, "KaiJotai.dat", New Byte() {0})
        WriteDat(d, "Fuka.dat", 0I, New Single() {-0.595, 1.1}, New Integer() {777777}, New Short() {1}, New Short() {3, 0}, New Short() {101})
        WriteDat(d, "FukaTeiden.dat", New Byte() {0}, New Integer() {777777})
    End Sub

    <Fact>
    Public Sub BranchOutageCheckAndBranchFolderInCacheMode()
        StartProgram()
        ' Cache mode (-G, or a word with F): default branch in MyDir\teiden, branch i in teiden\<i-1>.
        ' With F and 最新停電情報読み込み off, files already in the cache are not fetched again.
        Dim cache As String = Path.Combine(DataDir, "teiden")
        For i As Integer = 0 To 10
            Dim d As String = If(i = 0, cache, Path.Combine(cache, CStr(i - 1)))
            Directory.CreateDirectory(d)
            WriteDat(d, "TeidenN.dat", If(i = 3, 0I, -1I))
        Next
        WriteBranch(Path.Combine(cache, "2"))
        OnUi(Sub()
                 Dim mode As String = CommandL
                 Try
                     CommandL = "F"
                     Form2.停電情報読み込み.Checked = False
                     Form2.停電.PerformClick()
                     Assert.EndsWith("（停電有）", Form2.Sitn(3).Text)
                     Assert.DoesNotContain("停電有", Form2.Sitn(2).Text)
                     Form2.Sitn(3).PerformClick()
                     Assert.Equal(DataDir & "\teiden\2", HiPas)
                     Assert.Equal(0, HiDtn)
                     Assert.Equal(777777, FedNo(0))
                     Assert.True(Form2.Sitn(3).Checked)
                 Finally
                     CommandL = mode
                     Form2.停電情報読み込み.Checked = True
                 End Try
                 Form2.Sitn(0).PerformClick()
                 Assert.Equal(0, HiChk)
                 Assert.Equal(123456, FedNo(1))
             End Sub)
    End Sub

End Class
