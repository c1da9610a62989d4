' Editing and analysis tools on the started program and its data folder (TestData):
' high-voltage poles at 141.34/43.06, 141.35/43.06, 141.35/43.07. Poles() adds three supports
' C, A, B at 141.348, 141.35, 141.352 (43.064) joined by two low-voltage spans C-A and A-B.
Public Class ToolsTests

    ''' <summary>Writes the supports, their correction slots (1 C, 2 A, 3 B), the low-voltage spans
    ''' and the empty stay/spliced-pole files, with those layers off so that they load afresh.</summary>
    Private Sub Poles()
        If Form2.支持物ToolStripMenuItem.Checked Then Form2.支持物ToolStripMenuItem.PerformClick()
        If Form2.HiLo.Checked Then Form2.HiLo_Click(Form2.HiLo, EventArgs.Empty)
        Dim xy() As Single = {-0.652, 1.064, -0.65, 1.064, -0.648, 1.064}
        WriteDat(DataDir, "Dentyuu.dat", 2I, xy, New Byte() {62, 62, 62}, New Short() {76, 76, 76}, New Byte(5) {})
        WriteDat(DataDir, "DNoZure.dat", 4I, New Single() {0, 0, -0.652, 1.064, -0.65, 1.064, -0.648, 1.064, -0.7, 1.064}, New Short(9) {}, New Short(4) {}, New Short(9) {})
        WriteDat(DataDir, "TeiatuSen.dat", 1I, New Single() {-0.652, 1.064, -0.65, 1.064, -0.65, 1.064, -0.648, 1.064, 0}, New Short() {5, 5})
        WriteDat(DataDir, "Keityuu.dat", 0I, New Single(1) {}, New Byte(0) {}, New Byte(0) {})
        WriteDat(DataDir, "Sisen.dat", 0I, New Single(1) {}, New Byte(0) {})
        WriteDat(DataDir, "K_Sisen.dat", 0I, New Single(3) {}, New Byte(0) {})
        WCPDtN = 0 : KeiDtN = 0 : SisenN = 0 : K_SisenN = 0 : LoDtn = 0
        座標補正.ZTn = 0 : 座標補正.ZureLood()
    End Sub

    ''' <summary>A press of a button as its Click raises it (the Frame8 buttons are arrays).</summary>
    Private Sub Press(ByVal b As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>指定 then four corners: the range closes at Combo1's count (4) and is searched.</summary>
    Private Sub Range(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double)
        If Not Form2.Kisuu(0).Checked Then Form2.Kisuu_Click(Form2.Kisuu(0), EventArgs.Empty)
        Press(Form2.Command8(2))
        Form2.Combo1.SelectedItem = "4"
        Press(Form2.Command8(0))
        ClickAt(x0, y0) : ClickAt(x1, y0) : ClickAt(x1, y1) : ClickAt(x0, y1)
    End Sub

    <Fact>
    Public Sub RangePolygonInsideRule()
        StartProgram()
        OnUi(Sub()
                 ' An L shape: the notch at the top right is outside.
                 Dim p(,) As Double = {{0, 0}, {4, 0}, {4, 2}, {2, 2}, {2, 4}, {0, 4}}
                 For i As Integer = 0 To 5
                     KisuuXY(0, i) = p(i, 0) : KisuuXY(1, i) = p(i, 1)
                 Next
                 KisuuLinN = 5
                 Assert.True(Form2.範囲内(1, 1))
                 Assert.True(Form2.範囲内(3, 1))
                 Assert.True(Form2.範囲内(1, 3))
                 Assert.False(Form2.範囲内(3, 3))
                 Assert.False(Form2.範囲内(5, 1))
                 Assert.Equal(12 * (10000000 / 90) ^ 2, Form2.範囲面積(), 0)
             End Sub)
    End Sub

    <Fact>
    Public Sub AreaCountOfARangeOverKnownEquipment()
        StartProgram()
        OnUi(Sub()
                 If Not Form2.Hih.Checked Then Form2.Hih_Click(Form2.Hih, EventArgs.Empty)
                 ' Two loads (current, households): 7 A/3 at 141.34/43.06, 5 A/4 at the pole 141.35/43.06.
                 WriteDat(DataDir, "Fuka.dat", 1I, New Single() {-0.66, 1.06, -0.65, 1.06}, New Integer() {123456, 123456},
                          New Short() {7, 5}, New Short() {1, 3, 2, 4}, New Short() {101, 101})
                 WriteDat(DataDir, "FukaTeiden.dat", New Byte() {0, 0}, New Integer() {123456, 123456})
                 If Form2.Fuka.Checked Then Form2.Fuka_Click(Form2.Fuka, EventArgs.Empty)
                 FkDtcn = 0
                 Form2.Fuka_Click(Form2.Fuka, EventArgs.Empty)
                 View(8, 141.345, 43.065)
                 ' Leaves out the pole at 141.34/43.06.
                 Range(141.345, 43.055, 141.355, 43.075)
                 Assert.Equal("2", Form2.Label9(0).Text)
                 Assert.Equal("2", Form2.Label9(1).Text)
                 Assert.Equal(0, FukaKenN)
                 Assert.Equal(1, FakDTNo(0))
                 Assert.Equal(123456, CInt(Form2.DGV2(0, 0).Value))
                 Assert.Equal(5, CInt(Form2.DGV2(1, 0).Value))
                 Assert.Equal(4, CInt(Form2.DGV2(2, 0).Value))
                 Assert.True(Form2.Command9.Enabled)
                 Press(Form2.Command8(2))
                 Assert.Equal("0", Form2.Label9(0).Text)
                 Assert.Equal(-1, FukaKenN)
                 Home()
             End Sub)
    End Sub

    <Fact>
    Public Sub DraggedPoleCorrectionIsSavedAndReadBack()
        StartProgram()
        OnUi(Sub()
                 Poles()
                 ' Pole A dragged 400/800000 east and 600/1200000 south, as Picture1_MouseUp
                 ' leaves it, then 座標補正データ保存.
                 Dim Zy As Single, Zn As Integer
                 座標補正.ZuXYZn(-0.65F, 1.064F, Zy, Zn)
                 Assert.Equal(2, Zn)
                 座標補正.XYZ(4) = 400 : 座標補正.XYZ(5) = -600 : 座標補正.Tei(2) = 1234
                 ' The second shift set (総合システムルート表示 draws by it) is saved with them.
                 座標補正.SXYZ(4) = 77
                 Form2.座標保存.Enabled = True
                 Form2.座標保存.PerformClick()
                 Assert.False(Form2.座標保存.Enabled)
                 座標補正.ZTn = 0 : 座標補正.XYZ(4) = 0
                 座標補正.ZureLood()
                 Assert.Equal(4, 座標補正.ZTn)
                 Assert.Equal(400S, 座標補正.XYZ(4))
                 Assert.Equal(-600S, 座標補正.XYZ(5))
                 Assert.Equal(1234S, 座標補正.Tei(2))
                 Assert.Equal(77S, 座標補正.SXYZ(4))
                 ' A Shift+click picks the pole at its corrected place.
                 Zn = 0
                 座標補正.ZuMx(-0.65F + 400 / 800000, 1.064F - 600 / 1200000, Zy, Zn)
                 Assert.Equal(2, Zn)
                 座標補正.XYZ(4) = 0 : 座標補正.XYZ(5) = 0 : 座標補正.SXYZ(4) = 0
                 座標補正.ZureSave()
             End Sub)
    End Sub

    <Fact>
    Public Sub UnbalancedLoadPolesAreListed()
        StartProgram()
        OnUi(Sub()
                 Poles()
                 ' A stay at B in slot 2 (group 1): B's pull now lies to one side, but the stay,
                 ' 22.5 degrees off, leaves only tan 22.5 = 0.41 of it (not over 0.6).
                 WriteDat(DataDir, "Sisen.dat", 0I, New Single() {-0.648, 1.064}, New Byte() {32 + 2})
                 View(10, 141.35, 43.064)
                 ' The search turns on the lines and supports. A has a line on each side; C's one
                 ' line runs east, so C is flagged (level 2: one low-voltage line in the pull's
                 ' direction, no stay). B, its one line running west, is not.
                 If Form2.不平衡荷重柱検索ToolStripMenuItem.Checked Then Form2.不平衡荷重柱検索ToolStripMenuItem.PerformClick()
                 Form2.不平衡荷重柱検索ToolStripMenuItem.PerformClick()
                 Assert.True(Form2.リスト出力ToolStripMenuItem.Enabled)
                 Form2.リスト出力ToolStripMenuItem.PerformClick()
                 Dim rows() As String = Split(Clipboard.GetText(), vbCrLf)
                 Form2.不平衡荷重柱検索ToolStripMenuItem.PerformClick()
                 Assert.Equal(2, rows.Length)
                 Assert.StartsWith(DentyuNo(CDbl(-0.652F) + 142#, CDbl(1.064F) + 42#) & vbTab & "本" & vbTab & "C-12" & vbTab & "配電", rows(1))
                 Assert.EndsWith(vbTab & "2" & vbTab & "-", rows(1))
                 Home()
             End Sub)
    End Sub

    <Fact>
    Public Sub IdleLowVoltageSpansInARangeAreRegistered()
        StartProgram()
        OnUi(Sub()
                 Poles()
                 View(9, 141.35, 43.064)
                 Form2.HiLo_Click(Form2.HiLo, EventArgs.Empty)
                 Form2.Kisuu_Click(Form2.Kisuu(1), EventArgs.Empty)
                 ' 遊休設備登録 over a range that holds span A-B wholly and C-A only in part.
                 Range(141.349, 43.063, 141.353, 43.065)
                 Press(Form2.Command13(3))
                 Form2.Kisuu_Click(Form2.Kisuu(1), EventArgs.Empty)
                 Dim n As Integer = FreeFile()
                 Dim Siz(1) As Short
                 FileOpen(n, Path.Combine(DataDir, "TeiatuSen.dat"), OpenMode.Binary, OpenAccess.Read)
                 FileGet(n, Siz, 1 + 4 + 9 * 4)
                 FileClose(n)
                 Assert.Equal(5S, Siz(0))
                 Assert.Equal(5S Or &H1000S, Siz(1))
                 Home()
             End Sub)
    End Sub

    ''' <summary>Writes common electrodes (Syu 4), each as stored x, y (lon - 142, lat - 42) and ohm,
    ''' shows the supports and low-voltage lines, and presses 抵抗値検索 with the pick at pole A,
    ''' the view's centre (the small circle's centre).</summary>
    Private Sub PickEarthing(ByVal electrodes As Object()())
        Poles()
        Using w As New BinaryWriter(File.Create(Path.Combine(DataDir, "EDtF.dat")))
            For Each e As Object() In electrodes
                w.Write(CSng(e(0))) : w.Write(CSng(e(1))) : w.Write(CByte(4)) : w.Write(CByte(0)) : w.Write(CByte(1))
                w.Write(CShort(e(2))) : w.Write(0S)
            Next
        End Using
        View(9, 141.35, 43.064)
        Form2.HiLo_Click(Form2.HiLo, EventArgs.Empty)
        If Form2.Earth.Checked Then Form2.Earth_Click(Form2.Earth, EventArgs.Empty)
        Form2.Earth_Click(Form2.Earth, EventArgs.Empty)
        If Not Form2.共同接地管理円.Checked Then Form2.共同接地管理円_Click(Form2.共同接地管理円, EventArgs.Empty)
        Press(Form2.Command15)
    End Sub

    <Fact>
    Public Sub EarthingResistanceOfAGroup()
        StartProgram()
        OnUi(Sub()
                 ' Common electrodes of 50 and 100 ohm at C and B, joined through A: the circle
                 ' turns green.
                 PickEarthing({New Object() {-0.652F, 1.064F, 50S}, New Object() {-0.648F, 1.064F, 100S}})
                 Assert.Equal(Color.FromArgb(160, 128, 255, 128), Form2.Shape1_3_FillColor)
                 Assert.Equal("グループ1", Form2.DGV1(0, 0).Value)
                 Assert.Equal("33.3", Form2.DGV1(1, 0).Value)
                 ' 選択画像copy runs; Mono's clipboard keeps no images, so there is nothing to read back.
                 Press(Form2.Command18)
                 Form2.共同接地管理円_Click(Form2.共同接地管理円, EventArgs.Empty)
                 Form2.Earth_Click(Form2.Earth, EventArgs.Empty)
                 Home()
             End Sub)
    End Sub

    <Fact>
    Public Sub EarthingGroupOfThePickedFirstSpanComesFirst()
        StartProgram()
        OnUi(Sub()
                 ' One electrode of 100 ohm at the high-voltage pole 141.35/43.06, off the
                 ' low-voltage lines. The pick at pole A hits span C-A, line 0: its group, with no
                 ' electrode, is row 0; the electrode follows on its own.
                 PickEarthing({New Object() {-0.65F, 1.06F, 100S}})
                 Assert.Equal(New Object() {"グループ1", "-", "-"}, {Form2.DGV1(0, 0).Value, Form2.DGV1(1, 0).Value, Form2.DGV1(2, 0).Value})
                 Assert.Equal("100.0", Form2.DGV1(2, 1).Value)
                 Form2.共同接地管理円_Click(Form2.共同接地管理円, EventArgs.Empty)
                 Form2.Earth_Click(Form2.Earth, EventArgs.Empty)
                 Home()
             End Sub)
    End Sub

    <Fact>
    Public Sub LowVoltageSpanPickedThenToggledIdleByItsReadout()
        StartProgram()
        OnUi(Sub()
                 Poles()
                 Dim hih As Boolean = Form2.Hih.Checked, youQ As Boolean = Form2.YouQ.Checked
                 If hih Then Form2.Hih_Click(Form2.Hih, EventArgs.Empty)
                 If Not youQ Then Form2.YouQ_Click(Form2.YouQ, EventArgs.Empty)
                 View(9, 141.35, 43.064)
                 Form2.HiLo_Click(Form2.HiLo, EventArgs.Empty)
                 ' Span A-B (1) picked, then the pointer moves off it on its way to LB5.
                 ClickAt(141.351, 43.064, "OnMouseMove", MouseButtons.None)
                 ClickAt(141.351, 43.064)
                 ClickAt(141.351, 43.066, "OnMouseMove", MouseButtons.None)
                 Form2.LB5.PerformClick()
                 Assert.Equal(5S, LoSiz(0))
                 Assert.Equal(5S Or &H1000S, LoSiz(1))
                 Form2.HiLo_Click(Form2.HiLo, EventArgs.Empty)
                 If Not youQ Then Form2.YouQ_Click(Form2.YouQ, EventArgs.Empty)
                 If hih Then Form2.Hih_Click(Form2.Hih, EventArgs.Empty)
                 Home()
             End Sub)
    End Sub

    <Fact>
    Public Sub LowVoltageRouteTableRunsFromTheStartPole()
        StartProgram()
        OnUi(Sub()
                 Poles()
                 View(9, 141.35, 43.064)
                 Form2.HiLo_Click(Form2.HiLo, EventArgs.Empty)
                 ' 低圧線経路検索 from C to B, over C-A and A-B, by the numbers that a span's pick
                 ' and readout give (Single sums).
                 Dim C As String = DentyuNo(-0.652F + 142, 1.064F + 42), A As String = DentyuNo(-0.65F + 142, 1.064F + 42), B As String = DentyuNo(-0.648F + 142, 1.064F + 42)
                 Form2.TextBox17.Text = C : Form2.TextBox18.Text = B
                 Press(Form2.Button26)
                 Dim rows() As String = Split(CStr(Form2.Button27.Tag), vbCrLf)
                 Assert.Equal(4, rows.Length)
                 Assert.StartsWith(C & vbTab, rows(1))
                 Assert.StartsWith(A & vbTab, rows(2))
                 Assert.StartsWith(B & vbTab, rows(3))
                 ' Copied twice without the header: each copy leaves out the header row only.
                 Form2.CheckBox2.Checked = True
                 Press(Form2.Button27)
                 Press(Form2.Button27)
                 Form2.CheckBox2.Checked = False
                 Assert.Equal(Join(rows.Skip(1).ToArray(), vbCrLf), Clipboard.GetText())
                 Form2.HiLo_Click(Form2.HiLo, EventArgs.Empty)
                 Home()
             End Sub)
    End Sub

    <Fact>
    Public Sub WesternmostPoleCorrectionIsFound()
        StartProgram()
        OnUi(Sub()
                 Poles()
                 ' Entry 4 (141.3, 43.064) is the table's westernmost, ZS(0).
                 座標補正.XYZ(8) = 400 : 座標補正.XYZ(9) = -600
                 Dim Zy As Single, Zn As Integer
                 Assert.Equal(400 / 800000, 座標補正.ZuXYZn(-0.7F, 1.064F, Zy, Zn), 6)
                 Assert.Equal(4, Zn)
                 Assert.Equal(-600 / 1200000, Zy, 6)
                 座標補正.XYZ(8) = 0 : 座標補正.XYZ(9) = 0
             End Sub)
    End Sub

    <Fact>
    Public Sub PoleCorrectionTablesOfTwoAndTwelveEntriesAreSearched()
        StartProgram()
        OnUi(Sub()
                 ' Entry 0 and pole A (141.35, 43.064) shifted: ZTn = 1.
                 WriteDat(DataDir, "DNoZure.dat", 1I, New Single() {0, 0, -0.65, 1.064}, New Short() {0, 0, 400, -600}, New Short(1) {}, New Short(3) {})
                 座標補正.ZTn = 0 : 座標補正.ZureLood()
                 Dim Zy As Single, Zn As Integer
                 Assert.Equal(400 / 800000, 座標補正.ZuXYZn(-0.65F, 1.064F, Zy, Zn), 6)
                 Assert.Equal(-600 / 1200000, Zy, 6)
                 Assert.Equal(0, 座標補正.ZuXYZn(-0.652F, 1.064F, Zy, Zn))
                 ' The pole-number search's lookup.
                 Assert.Equal(400 / 800000, 座標補正.ZuXYZn_N(-0.65F, 1.064F, Zy, Zn), 6)
                 Assert.Equal(1, Zn)
                 ' Twelve entries (ZTn = 11, poles 141.351 to 141.361): a Shift+click at 142.1, east
                 ' of them all, picks nothing.
                 Dim xy(23) As Single
                 For k As Integer = 1 To 11
                     xy(k * 2) = -0.649F + k / 1000 : xy(k * 2 + 1) = 1.064F
                 Next
                 WriteDat(DataDir, "DNoZure.dat", 11I, xy, New Short(23) {}, New Short(11) {}, New Short(23) {})
                 座標補正.ZTn = 0 : 座標補正.ZureLood()
                 Zn = 0
                 座標補正.ZuMx(0.1F, 1.064F, Zy, Zn)
                 Assert.Equal(0, Zn)
                 Poles()
             End Sub)
    End Sub

    <Fact>
    Public Sub PolesOfOwnerCodeMinusOneReadOutAndCounted()
        StartProgram()
        OnUi(Sub()
                 Poles()
                 ' C and A of kinds 0 and 1: (kind Mod 12) \ 2 - 1 gives owner code -1.
                 WriteDat(DataDir, "Dentyuu.dat", 2I, New Single() {-0.652, 1.064, -0.65, 1.064, -0.648, 1.064}, New Byte() {0, 1, 62}, New Short() {76, 76, 76}, New Byte(5) {})
                 Form2.支持物ToolStripMenuItem.PerformClick()
                 View(9, 141.35, 43.064)
                 ' Hovering over C reads it out; the area count over all three counts C under
                 ' another owner and A as a support pole, both of material "?".
                 ClickAt(141.348, 43.064, "OnMouseMove", MouseButtons.None)
                 Assert.Equal("?12mNC --/--", Form2.LB3.Text)
                 Range(141.347, 43.063, 141.353, 43.065)
                 Assert.Equal("?", Form2.DGV3(0, 0).Value)
                 Assert.Equal(1, CInt(Form2.DGV3(3, 0).Value))
                 Assert.Equal(1, CInt(Form2.DGV3(4, 0).Value))
                 Press(Form2.Command8(2))
                 Form2.支持物ToolStripMenuItem.PerformClick()
                 Home()
             End Sub)
    End Sub

    <Fact>
    Public Sub ParcelSheetProjectedWithThickLines()
        StartProgram()
        ' A black sheet, opened with 開く, and its zone 12 plane corners (m) typed in.
        Dim file As String = Path.Combine(DataDir, "sheet.png")
        Using sheet As New Bitmap(1600, 1200), g As Graphics = Graphics.FromImage(sheet)
            g.Clear(Color.Black)
            sheet.Save(file, Imaging.ImageFormat.Png)
        End Using
        OnUi(Sub()
                 Form2.地番図取り込みToolStripMenuItem.PerformClick()
                 AnswerFileDialog(file)
                 Press(Form2.Button14)
                 Form2.TextBox11.Text = "12" : Form2.TextBox10.Text = "-104000" : Form2.TextBox9.Text = "-72700"
                 Form2.TextBox13.Text = "-104300" : Form2.TextBox12.Text = "-73100"
                 Press(Form2.Button20)
                 ' 線を太く: the sheet's dark line work in Button24's colour at the sheet's centre.
                 Form2.CheckBox6.Checked = True
                 Dim bmp As Bitmap = CType(Form2.Picture1.BackgroundImage, Bitmap)
                 Assert.Equal(Form2.Button24.BackColor.ToArgb(), bmp.GetPixel(MapSizX \ 2, MapSizY \ 2).ToArgb())
                 Form2.CheckBox6.Checked = False
                 Form2.地番図取り込みToolStripMenuItem.PerformClick()
                 Home()
             End Sub)
    End Sub

End Class
