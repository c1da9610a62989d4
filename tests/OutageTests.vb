' Outages: the loads' outage flags totalled per feeder (Form7), the time series per
' feeder (Form8) and per town (Form9), the reload by file time and the branch check. The outage
' tables read Feeder.dat from the web cache folder only (the local mode names a fixed share), so
' these tests run the program in its cache mode "F" on a folder of their own, every file already
' cached and 最新停電情報読み込み unticked, as a user of that mode has it.
Public Class OutageTests

    Private Shared ReadOnly Property Form7 As Form7
        Get
            Return AlreZo.My.MyProject.Forms.Form7
        End Get
    End Property
    Private Shared ReadOnly Property Form8 As Form8
        Get
            Return AlreZo.My.MyProject.Forms.Form8
        End Get
    End Property
    Private Shared ReadOnly Property Form9 As Form9
        Get
            Return AlreZo.My.MyProject.Forms.Form9
        End Get
    End Property

    ''' <summary>The values of grid g at (column, row) for each cell given.</summary>
    Private Shared Function Cells(ByVal g As DataGridView, ByVal ParamArray cr() As Integer) As Object()
        Dim v(cr.Length \ 2 - 1) As Object
        For i As Integer = 0 To v.Length - 1
            v(i) = g(cr(2 * i), cr(2 * i + 1)).Value
        Next
        Return v
    End Function

    ''' <summary>
    ''' A cache folder d\teiden: seven loads on four feeders, listed out of key order. Outage flags:
    ''' 123456 (town 204) 配電線 5 + 7 households, 234567 (town 205) 電源 10, 456789 (town 208)
    ''' 配電線 2 with no end feeder number; 345678 has none out. Addresses for 123456 and 456789.
    ''' </summary>
    Private Shared Function OutageFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "alrezo-out-" & Guid.NewGuid().ToString("N"))
        Dim t As String = Path.Combine(d, "teiden")
        Directory.CreateDirectory(t)
        WriteDat(t, "Fuka.dat", 6I, New Single(13) {},
                 New Integer() {1305456789, 1203234567, 1203123456, 1305345678, 1203123456, 1203234567, 1203123456},
                 New Short() {3, 20, 12, 6, 9, 5, 4}, New Short() {2, 2, 10, 10, 5, 5, 4, 4, 7, 7, 4, 4, 3, 3},
                 New Short() {208, 205, 204, 208, 204, 204, 204})
        WriteDat(t, "FukaTeiden.dat", New Byte() {1, 2, 1, 0, 1, 0, 0},
                 New Integer() {0, 234567, 123456, 345678, 123456, 234567, 123456})
        WriteDat(t, "Feeder.dat", New Short() {3}, New Short() {1203, 1203, 1305, 1305},
                 New Integer() {11123456, 11234567, 12345678, 12456789}, New Short(3) {}, New Short(3) {},
                 New String() {"SS-Kita", "SS-Kita", "SS-Minami", "SS-Minami"}, New String() {"Kita1", "Kita2", "Minami1", "Minami2"})
        WriteDat(t, "TeidenN.dat", 1I, New String() {"", ""}, New String() {"", ""}, New Integer() {123456, 456789},
                 New String() {"Kita1", "Minami2"}, New Integer() {204, 208}, New String() {"", ""},
                 New Integer(1) {}, New Integer(1) {}, New Integer(1) {}, New Integer(1) {}, New Integer(1) {}, New Integer(1) {},
                 New String() {"Asahikawa 1", "Kitami 3"}, New Integer() {1203, 1305})
        Return d
    End Function

    ''' <summary>Runs body in cache mode on a fresh outage folder with empty outage totals, then
    ''' puts the start's mode, folders and loads back.</summary>
    Private Shared Sub InCacheMode(ByVal body As Action)
        StartProgram()
        OnUi(Sub()
                 Dim oldL As String = CommandL, oldDir As String = MyDir, oldPas As String = DefltPas
                 Dim d As String = OutageFolder()
                 Try
                     CommandL = "F" : MyDir = d : DefltPas = d & "\teiden"
                     Form2.停電情報読み込み.Checked = False
                     TeiFedSu = 0 : TyousonN = 0 : TeidenXY(0) = 0 : TeidenXY(1) = 0 : TeidenXY(2) = 0
                     FkDtcn = 0 : FukaLood()
                     body()
                 Finally
                     Form7.Hide() : Form8.Hide() : Form9.Hide()
                     CommandL = oldL : MyDir = oldDir : DefltPas = oldPas
                     TeiFedSu = 0 : TyousonN = 0 : TeidenXY(0) = 0 : TeidenXY(1) = 0 : TeidenXY(2) = 0
                     FkDtcn = 0 : FukaLood()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub FeederTableShowsHouseholdsOutPerFeederInKeyOrder()
        InCacheMode(Sub()
                        Form2.戸数計算_Click(Form2.戸数計算, EventArgs.Empty)
                        Dim g As DataGridView = Form7.DGV1
                        Assert.Equal(4, g.RowCount)
                        ' Keys upper digits, feeder, town/1000 ascending; 456789's end feeder comes from FkFedNo.
                        Assert.Equal(New Decimal() {1203123456.204D, 1203234567.205D, 1305456789.208D}, {TeiFedNo(0), TeiFedNo(1), TeiFedNo(2)})
                        Assert.Equal(New Object() {"123456", "Kita1", "0", "12", "15", "SS-Kita", "Asahikawa 1", "1203", "旭川市"},
                                     Cells(g, 0, 0, 1, 0, 2, 0, 3, 0, 4, 0, 5, 0, 6, 0, 8, 0, 9, 0))
                        Assert.Equal(New Object() {"234567", "ＦKita2", "10", "0", "10", "", "室蘭市"},
                                     Cells(g, 0, 1, 1, 1, 2, 1, 3, 1, 4, 1, 6, 1, 9, 1))
                        Assert.Equal("456789", g(0, 2).Value)
                        Assert.Equal("2", g(3, 2).Value)
                        Assert.Equal("合計", g(0, 3).Value)
                        Assert.Equal("停電総戸数: 24戸", g(5, 3).Value)
                        ' 234567 found no address, so the address lookup button is on; three feeders out: no area map.
                        Assert.True(Form7.Command5.Enabled)
                        Assert.False(Form7.Command6.Enabled)
                        Assert.Equal("停電情報", Form7.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub OneFeederOutGivesItsAreaMapButton()
        InCacheMode(Sub()
                        FukaTeiden(0) = 0 : FukaTeiden(1) = 0
                        Form2.戸数計算_Click(Form2.戸数計算, EventArgs.Empty)
                        Assert.Equal(1, TeiFedSu)
                        Assert.Equal("Kita1 エリア地図表示", Form7.Command6.Text)
                        Assert.Equal("123456", Form7.Command6.Tag)
                        Assert.Equal(204, CInt(Form7.Command2.Tag))
                        Assert.False(Form7.Command5.Enabled)
                    End Sub)
    End Sub

    <Fact>
    Public Sub FeederTimeSeriesAddsAColumnWhenCountsChange()
        InCacheMode(Sub()
                        Form2.時系列_Click(Form2.時系列(2), EventArgs.Empty)
                        Assert.Equal("合計時系列停電データ", Form8.Text)
                        Assert.Equal(4, Form8.DGV1.ColumnCount)
                        Assert.Equal(New Object() {"12", "10", "2", "24"}, Cells(Form8.DGV1, 3, 0, 3, 1, 3, 2, 3, 3))
                        Assert.Equal("Kita1", CStr(Form8.DGV1(0, 0).Value).Substring(1))
                        ' 456789 back on: the same feeders, one new snapshot.
                        FukaTeiden(0) = 0
                        停電集計() : 時系列処理()
                        Assert.Equal(5, Form8.DGV1.ColumnCount)
                        Assert.Equal(New Object() {"12", "10", "0", "22"}, Cells(Form8.DGV1, 4, 0, 4, 1, 4, 2, 4, 3))
                        ' No change, no new snapshot.
                        停電集計() : 時系列処理()
                        Assert.Equal(2, TeidenXY(1))
                    End Sub)
    End Sub

    <Fact>
    Public Sub TownTimeSeriesRowsByTownCode()
        InCacheMode(Sub()
                        Form2.市町村_Click(Form2.市町村(0), EventArgs.Empty)
                        Assert.Equal("市町村別配電線停電データ", Form9.Text)
                        Dim g As DataGridView = Form9.DGV1
                        Assert.Equal(New Object() {"旭川市", "204", "12"}, Cells(g, 0, 0, 1, 0, 2, 0))
                        Assert.Equal(New Object() {"室蘭市", "205", "0"}, Cells(g, 0, 1, 1, 1, 2, 1))
                        Assert.Equal(New Object() {"北見市", "208", "2"}, Cells(g, 0, 2, 1, 2, 2, 2))
                        Assert.Equal(New Object() {"合計", "14"}, Cells(g, 0, 3, 2, 3))
                    End Sub)
    End Sub

    <Fact>
    Public Sub TownTimeSeriesKeepsEachTownsHistoryAsTownsComeIn()
        InCacheMode(Sub()
                        ' Out one after another: 205 (電源 10), then 208 (2), then 204 (12), which sorts
                        ' in ahead of 205, the town looked up last when 208 came in.
                        FukaTeiden(0) = 0 : FukaTeiden(2) = 0 : FukaTeiden(4) = 0
                        Form2.市町村_Click(Form2.市町村(2), EventArgs.Empty)
                        FukaTeiden(0) = 1
                        停電集計() : 時系列処理()
                        FukaTeiden(2) = 1 : FukaTeiden(4) = 1
                        停電集計() : 時系列処理()
                        ' Each row keeps its own town's history in the three snapshots.
                        Dim g As DataGridView = Form9.DGV1
                        Assert.Equal(New Object() {"204", "0", "0", "12"}, Cells(g, 1, 0, 2, 0, 3, 0, 4, 0))
                        Assert.Equal(New Object() {"205", "10", "10", "10"}, Cells(g, 1, 1, 2, 1, 3, 1, 4, 1))
                    End Sub)
    End Sub

    <Fact>
    Public Sub ReloadReadsOnlyFilesNewerThanTheLastRead()
        InCacheMode(Sub()
                        ' Local mode: file times decide. Lines and switches count as read in the future.
                        CommandL = "1"
                        Dim saved() As Date = CType(TeidenTime.Clone(), Date())
                        Try
                            For Each i As Integer In {0, 2, 4, 5} : TeidenTime(i) = #1/1/2100# : Next
                            TeidenTime(1) = #1/1/2000# : TeidenTime(3) = #1/1/2000#
                            FkKosuu(3) = 99
                            ' While its writer holds Fuka.dat, the check reads nothing and keeps the old time.
                            Using held As New FileStream(DefltPas & "\Fuka.dat", FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                                Form2.停電情報読み込み_Click(Form2.停電情報読み込み, EventArgs.Empty)
                            End Using
                            Assert.Equal(#1/1/2000#, TeidenTime(1))
                            Form2.停電情報読み込み_Click(Form2.停電情報読み込み, EventArgs.Empty)
                            Assert.Equal(10S, FkKosuu(3))
                            Assert.Equal(FileDateTime(DefltPas & "\Fuka.dat"), TeidenTime(1))
                            Assert.Equal(24, TeiKosu(0, TeiFedSu) + TeiKosu(1, TeiFedSu))
                            ' Nothing newer now: the loads in memory stay as they are.
                            FkKosuu(3) = 99
                            Form2.停電情報読み込み_Click(Form2.停電情報読み込み, EventArgs.Empty)
                            Assert.Equal(99S, FkKosuu(3))
                        Finally
                            Array.Copy(saved, TeidenTime, saved.Length)
                        End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub BranchCheckMarksOutagesAndStaleFiles()
        InCacheMode(Sub()
                        For i As Integer = 0 To 9
                            Dim b As String = Path.Combine(MyDir, "teiden", CStr(i))
                            Directory.CreateDirectory(b)
                            WriteDat(b, "TeidenN.dat", If(i = 2, 0I, -1I))
                        Next
                        ' Older than 72 hours: not updated, whatever it holds.
                        File.SetLastWriteTime(Path.Combine(MyDir, "teiden", "4", "TeidenN.dat"), Now.AddHours(-73))
                        Form2.停電_Click(Form2.停電, EventArgs.Empty)
                        Assert.EndsWith("（停電有）", Form2.Sitn(0).Text)
                        Assert.EndsWith("（停電有）", Form2.Sitn(3).Text)
                        Assert.EndsWith("（データ未更新?）", Form2.Sitn(5).Text)
                        Assert.False(Form2.Sitn(4).Text.Contains("（"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub OutageRangeOpensAndClosesItsFrameOncePerClick()
        StartProgram()
        OnUi(Sub()
                 ' The lines shown first (at this scale turning them on closes Frame8), then the loads
                 ' as the range turns them on; afterwards both as they were.
                 Dim hih As Boolean = Form2.Hih.Checked, fuka As Boolean = Form2.Fuka.Checked
                 If Not hih Then Form2.Hih_Click(Form2.Hih, EventArgs.Empty)
                 Form2.Kisuu2_Click(Form2.Kisuu2, EventArgs.Empty)
                 Assert.True(Form2.Frame8.Visible And Form2.Kisuu2.Checked And Form2.Fuka.Checked)
                 Assert.Equal("指定範囲停電設定", Form2.Frame8.Text)
                 Assert.True(Form2.Command13(0).Visible)
                 Form2.Kisuu2_Click(Form2.Kisuu2, EventArgs.Empty)
                 Assert.False(Form2.Frame8.Visible Or Form2.Kisuu2.Checked)
                 If Not hih Then Form2.Hih_Click(Form2.Hih, EventArgs.Empty)
                 If Not fuka Then Form2.Fuka_Click(Form2.Fuka, EventArgs.Empty)
             End Sub)
    End Sub

    <Fact>
    Public Sub OutageRangeSendsPowerToTheSpansInside()
        StartProgram()
        OnUi(Sub()
                 Dim press As Action(Of Control) = Sub(b) GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, New Object() {EventArgs.Empty})
                 Dim hih As Boolean = Form2.Hih.Checked, fuka As Boolean = Form2.Fuka.Checked
                 If Not hih Then Form2.Hih_Click(Form2.Hih, EventArgs.Empty)
                 ' The two spans drawn at zoom 8, the first one open (flag &H8).
                 Form2.Picture1.Image = Nothing
                 Sizu = 8 : MapSiz = 8 : JyX = 141.345 : JyY = 43.065 : DNoJp = 2
                 Form2.Command1_Click(Form2.Command1, EventArgs.Empty)
                 DNoJp = 0
                 Housiki(0) = Housiki(0) Or &H8
                 ' 停電範囲指定, a range round both spans searched (検索), then 範囲内送電.
                 Form2.Kisuu2_Click(Form2.Kisuu2, EventArgs.Empty)
                 Dim c(,) As Double = {{141.339, 141.351, 141.351, 141.339}, {43.059, 43.059, 43.071, 43.071}}
                 For i As Integer = 0 To 3
                     KisuuXY(0, i) = c(0, i) : KisuuXY(1, i) = c(1, i)
                 Next
                 KisuuLinN = 3
                 press(Form2.Command8(1))
                 press(Form2.Command13(0))
                 Assert.Equal(1, Housiki(0))
                 Form2.Kisuu2_Click(Form2.Kisuu2, EventArgs.Empty)
                 If Not hih Then Form2.Hih_Click(Form2.Hih, EventArgs.Empty)
                 If Not fuka Then Form2.Fuka_Click(Form2.Fuka, EventArgs.Empty)
                 Sizu = 0 : MapSiz = 0 : JyX = 141.35 : JyY = 43.06 : DNoJp = 2
                 Form2.Command1_Click(Form2.Command1, EventArgs.Empty)
                 DNoJp = 0
             End Sub)
    End Sub

End Class
