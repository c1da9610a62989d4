' Editing and analysis tools (J26-J30) on the started program and its data folder (TestData):
' high-voltage poles at 141.34/43.06, 141.35/43.06, 141.35/43.07 and a load at 141.348/43.065.
Public Class ToolsTests

    ''' <summary>Shows the map at zoom z around lon/lat with the given layers, as 表示 does.</summary>
    Private Sub View(ByVal z As Short, ByVal lon As Double, ByVal lat As Double)
        Form2.Picture1.Image = Nothing
        Sizu = z : MapSiz = z : JyX = lon : JyY = lat : DNoJp = 2
        Form2.Command1_Click(Form2.Command1, EventArgs.Empty)
        DNoJp = 0
    End Sub

    ''' <summary>A left click on the map at lon/lat, through Picture1's MouseDown.</summary>
    Private Sub ClickAt(ByVal lon As Double, ByVal lat As Double)
        Dim x As Integer = CInt((lon - XE) / Xpc + MapSizX / 2), y As Integer = CInt((YN - lat) / Ypc + MapSizY / 2)
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form2.Picture1, New Object() {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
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
             End Sub)
    End Sub

End Class
