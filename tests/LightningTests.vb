' Lightning jobs through the program's own routines and handlers, on files written in the
' program's own layouts (UALF_RaiTp records with FilePut, the text layouts the loaders read).
' File dialogs are answered as a user answers them: the name typed, then the button pressed.
Public Class LightningTests

    Private Shared ReadOnly Property Form1 As Form1
        Get
            Return AlreZo.My.MyProject.Forms.Form1
        End Get
    End Property

    ''' <summary>A strike as the lightning server writes it: seconds (CDeW scale), lat, lon, kA, Hoden.</summary>
    Private Shared Function Strike(ByVal t As Integer, ByVal n As Single, ByVal e As Single, ByVal kA As Short, ByVal hoden As Byte) As 楕円新LLs.UALF_RaiTp
        Dim s As New 楕円新LLs.UALF_RaiTp
        s.Initialize()
        s.DeTm = t : s.ns = 123456 : s.N = n : s.E = e : s.I = kA : s.SenN = 5 : s.Jiu = 3 : s.Hoden = hoden
        s.Gosa(0) = 1800 : s.Gosa(1) = 50 : s.Gosa(2) = 30 : s.Gosa(3) = 100
        s.Hakei(0) = 40 : s.Hakei(1) = 20
        Return s
    End Function

    Private Shared Function WriteUALF(ByVal name As String, ByVal ParamArray s() As 楕円新LLs.UALF_RaiTp) As String
        Dim f As String = Path.Combine(DataDir, name)
        Dim n As Integer = FreeFile()
        FileOpen(n, f, OpenMode.Binary, OpenAccess.Write)
        FilePut(n, s)
        FileClose(n)
        Return f
    End Function

    ''' <summary>Reads the file the settings name (Form1.SVname, set by URLForm's OK) as 雷データ更新 does.</summary>
    Private Shared Sub LoadLatest(ByVal f As String)
        Static k As Integer
        k += 1
        File.SetLastWriteTime(f, Date.Now.AddMinutes(-k))
        Form1.SVname.Text = f
        Form2.NGR_Click(Form2.NGR, New EventArgs())
    End Sub

    Private Shared Function NewName(ByVal ext As String) As String
        Return Path.Combine(DataDir, Guid.NewGuid().ToString("N") & ext)
    End Function

    ''' <summary>Picture1's colour at a strike (lat/lon), as RaiPR places it on the map.</summary>
    Private Shared Function StrikeColor(ByVal n As Single, ByVal e As Single) As Integer
        ' In RaiPR's own Single arithmetic: at large scales a Single step is several pixels.
        Dim jn, je As Single
        JGS(n, e, jn, je)
        Dim Yk As Single = XE - MapSizX / 2 * Xpc, YM As Single = YN + MapSizY / 2 * Ypc
        Dim x As Single = (je - Yk) / Xpc, y As Single = (YM - jn) / Ypc
        Return CType(Form2.Picture1.Image, Bitmap).GetPixel(CInt(Int(x)), CInt(Int(y)) - 3).ToArgb()
    End Function

    ''' <summary>Runs action; returns what look reads from Picture1 when it was last painted on
    ''' screen meanwhile (the default when it was not painted).</summary>
    Private Shared Function Shown(Of T)(ByVal action As Action, ByVal look As Func(Of T)) As T
        Dim seen As T
        Dim p As PaintEventHandler = Sub(s, a) seen = look()
        Application.DoEvents()                                  ' paints already due come first
        AddHandler Form2.Picture1.Paint, p
        Try
            action()
        Finally
            RemoveHandler Form2.Picture1.Paint, p
        End Try
        Return seen
    End Function

    ''' <summary>The map at scale s around 142E 43.4N (away from the equipment), as a 座標 jump does.</summary>
    Private Shared Sub ViewAway(ByVal s As Short)
        Sizu = s : JyX = 142 : JyY = 43.4 : DNoJp = 2
        Form2.Command1_Click(Form2.Command1, EventArgs.Empty)
        DNoJp = 0
    End Sub

    Private Shared Function QB(ByVal c As Integer) As Integer
        Return ColorTranslator.FromOle(QBColor(c)).ToArgb()
    End Function

    '---------------------------------------------------------------- rules
    <Fact>
    Public Sub Rules_DateConversion()
        ' Lightning times are seconds since 1970/1/1 09:00 (JST); the sign (cloud flag) is dropped.
        Assert.Equal(#1/1/1970 9:00:00 AM#, CDeW(0))
        Assert.Equal(#1/2/1970 9:00:00 AM#, CDeW(86400))
        Assert.Equal(CDeW(5000), CDeW(-5000))
        Assert.Equal(1700000000, CDeL(CDeW(1700000000)))
        ' The LLS text layout's yyyymmddhhmmss.
        Assert.Equal(#7/15/2024 12:34:56 PM#, DHConv("20240715123456"))
    End Sub

    <Fact>
    Public Sub Rules_StrikeInArea()
        ' The sheet code (画区図) exists only inside N41-46, E139-146.6; エリア選択 drops a strike with code 0.
        Dim d As String = ""
        Assert.Equal(417400, CDnoNow(43.25, 141.5, d))
        Assert.Equal("000000", d)
        Assert.Equal(0, CDnoNow(40.5, 141.5, d))
        Assert.Equal("", d)
        Assert.Equal(417400, CRDno(NCint(43.25), ECint(141.5), d))
        Assert.Equal(CByte(128 - 25), CRaI(-25))
        Assert.Equal(CByte(255), CRaI(300))
    End Sub

    '---------------------------------------------------------------- 最新雷情報取得
    <Fact>
    Public Sub LatestFileIsReadByNewDTlood()
        StartProgram()
        Dim t0 As Integer = CDeL(Now)
        Dim f As String = WriteUALF("latest.UALF", Strike(t0 - 600, 43.06, 141.35, -25, 0),
                                    Strike(t0 - 300, 43.07, 141.36, 40, 0), Strike(t0 - 60, 43.08, 141.37, -12, 1))
        ' A trailing part-record (a short write) is left out.
        Using s As New FileStream(f, FileMode.Append) : s.Write(New Byte(9) {}, 0, 10) : End Using
        Dim empty As String = Path.Combine(DataDir, "empty.UALF")
        File.WriteAllBytes(empty, New Byte() {})
        OnUi(Sub()
                 LoadLatest(f)
                 Assert.Equal(2, RaiN)
                 Assert.Equal(CShort(-25), UALF_Rai(0).I)
                 Assert.Equal(CRaI(40), RaiDt(1).Dt.I)
                 Assert.Equal(NCint(43.07), RaiDt(1).Dt.N)
                 Assert.Equal(CDeW(t0 - 300), CDeW(RaiDt(1).Dt.DeTm))
                 Assert.Equal(-(t0 - 60), RaiDt(2).Dt.DeTm)          ' cloud discharge: negative
                 Assert.StartsWith("雷Dt", Form2.LB4.Text)
                 ' The same file again: not re-read.
                 Assert.Equal(0, NewDTlood())
                 LoadLatest(empty)
                 Assert.Equal(-1, RaiN)
             End Sub)
    End Sub

    <Fact>
    Public Sub StrikeListHonoursTimeAndArea()
        StartProgram()
        Dim t0 As Integer = CDeL(Now)
        Dim f As String = WriteUALF("list.UALF", Strike(t0 - 1800, 43.5, 141.6, -30, 0),
                                    Strike(t0 - 3 * 3600, 43.6, 141.7, 20, 0), Strike(t0 - 600, 40.5, 141.5, 15, 0))
        OnUi(Sub()
                 LoadLatest(f)
                 ' 雷データ数値表示 opens the list (Form1).
                 Form2.NHg_Click(Form2.NHg, New EventArgs())
                 Assert.True(Form1.Visible)
                 Form1.Check1.Checked = True
                 Form1.Combo1.Text = "全データ"
                 Assert.Equal(2, Form1.DGV.RowCount)                  ' 40.5N is outside the area
                 Form1.Combo1.Text = "過去１時間"
                 Assert.Equal(1, Form1.DGV.RowCount)
                 Assert.Equal("-30", Form1.DGV(8, 0).Value)
                 Assert.Equal("1/3", Form1.Label3(0).Text)
                 ' 選択雷地図表示: the map centres on the chosen strike.
                 Form1.Combo1.Text = "全データ"
                 Form1.Command4.Tag = 0 : Form1.Command4.Enabled = True
                 Form1.Command4.PerformClick()
                 Assert.Equal(141.6, XE, 1)
                 Assert.Equal(43.5, YN, 1)
                 Form1.Visible = False
             End Sub)
    End Sub

    '---------------------------------------------------------------- ﾌﾗﾝｸﾘﾝJP雷DT読み込み and 時間変化確認
    <Fact>
    Public Sub FixedWidthTextAndTimeLapse()
        StartProgram()
        Dim f As String = Path.Combine(DataDir, "franklin.txt")
        Dim l94 As String = "2024/07/15 12:00:00".PadRight(30) & "43.1234 141.5678".PadRight(41) & "-25.0 ".PadRight(23)
        Dim l54 As String = "2024/07/15 12:05:00".PadRight(22) & "43.2000  142.0000-30.0 ".PadRight(32)
        File.WriteAllLines(f, New String() {"header", l94, l54, "2024/07/15 12:10:00 43.3 141.9 10"})
        OnUi(Sub()
                 Assert.Equal(94, l94.Length) : Assert.Equal(54, l54.Length)
                 AnswerFileDialog(f)
                 Form2.FraiLoood_Click(Form2.FraiLoood(0), New EventArgs())
                 Assert.Equal(1, RaiN)                               ' the short line is left out
                 Assert.Equal(CDeL(#7/15/2024 12:00:00 PM#), RaiDt(0).Dt.DeTm)
                 Assert.Equal(NCint(43.1234), RaiDt(0).Dt.N)
                 Assert.Equal(ECint(141.5678), RaiDt(0).Dt.E)
                 Assert.Equal(CRaI(-25), RaiDt(0).Dt.I)
                 Assert.Equal(ECint(142.0), RaiDt(1).Dt.E)
                 Assert.Equal(CRaI(-30), RaiDt(1).Dt.I)
                 Assert.False(Form2.UALF_Men.Checked)
                 Assert.True(Form2.Check3.Visible)
                 ' 時間変化確認: scrolling to the second strike shows its time.
                 Form2.Check3.CheckState = CheckState.Checked
                 Assert.True(Form2.Frame4.Visible)
                 Dim scroll As Reflection.MethodInfo = GetType(Form2).GetMethod("HScroll1_Scroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                 Form2.HScroll1.Value = 1
                 scroll.Invoke(Form2, New Object() {Form2.HScroll1, New ScrollEventArgs(ScrollEventType.EndScroll, 1)})
                 Assert.Equal("24/07/15 12:05", Form2.Label2.Text)
                 Assert.Equal(#7/15/2024 12:05:00 PM#, ScrollTime)
                 Form2.Check3.CheckState = CheckState.Unchecked
             End Sub)
    End Sub

    '---------------------------------------------------------------- CSVファイル出力, Excel用コピー, バイナリ出力
    <Fact>
    Public Sub CsvClipboardAndBinaryExport()
        StartProgram()
        Dim t0 As Integer = CDeL(Now)
        Dim f As String = WriteUALF("export.UALF", Strike(t0 - 600, 43.25, 141.5, -25, 0), Strike(t0 - 300, 40.5, 141.5, 12, 1))
        Dim csv As String = NewName(".csv"), bin As String = NewName(".UALF")
        OnUi(Sub()
                 LoadLatest(f)
                 Form1.Check1.Checked = True
                 Form1.Combo1.Text = "全データ"
                 AnswerFileDialog(csv)
                 Form2.雷out_Click(Form2.雷out, New EventArgs())
                 Dim lines() As String = File.ReadAllLines(csv)
                 Assert.Equal(2, lines.Length)                        ' header + the strike inside the area
                 Assert.StartsWith("No.,落雷日時,nS,緯度,経度,画区図", lines(0))
                 Dim v() As String = lines(1).Split(","c)
                 Assert.Equal(16, v.Length)
                 Assert.Equal("1", v(0))
                 Assert.Equal(CStr(CDeW(t0 - 600)), v(1))
                 Dim jn, je As Single, d8 As String = ""
                 JGS(43.25, 141.5, jn, je)                           ' the sheet code is of the map's datum
                 Assert.Equal(CStr(CDnoNow(jn, je, d8)), v(5))
                 Assert.Equal(d8, v(6))
                 Assert.Equal("-25", v(7))
                 Assert.Equal("18", v(9))
                 Assert.Equal("0.0.0.0", v(15))
                 Form1.Excel_Click(Form1.Excel, New EventArgs())
                 Dim clip() As String = Clipboard.GetText().Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                 Assert.Equal(2, clip.Length)
                 Assert.Equal("-75", clip(1).Split(vbTab(0))(8))   ' 電荷 mQ = -25/20*(40+20)
                 AnswerFileDialog(bin)
                 Form1.BaiOut_Click(Form1.BaiOut, New EventArgs())
                 Assert.Equal(18L, New FileInfo(bin).Length)          ' two 9-byte RaiTp records
                 ' A name without extension in a folder with a dot in its name gets the extension there.
                 Dim dotted As String = Directory.CreateDirectory(Path.Combine(DataDir, "a.b")).FullName
                 AnswerFileDialog(Path.Combine(dotted, "list"))
                 Form2.雷out_Click(Form2.雷out, New EventArgs())
                 Assert.True(File.Exists(Path.Combine(dotted, "list.csv")))
                 AnswerFileDialog(Path.Combine(dotted, "list"))
                 Form1.BaiOut_Click(Form1.BaiOut, New EventArgs())
                 Assert.True(File.Exists(Path.Combine(dotted, "list.UALF")))
             End Sub)
    End Sub

    '---------------------------------------------------------------- 雷メッシュデータ
    <Fact>
    Public Sub DensityMeshCountSaveAppendShow()
        StartProgram()
        Dim mes As String = NewName(".mes")
        OnUi(Sub()
                 ' 落雷密度メッシュデータとして変換 (RaiSVForm) starts a new grid and counts each strike.
                 ReDim RaiMesyu(570, 522, 3)
                 For i As Integer = 0 To 3 : RaiMesyuMax(i) = 0 : Next
                 Dim e As Short = ECint(141.5), n As Short = NCint(43.25)
                 RaiDtSyori(e, n, 30, 0)
                 RaiDtSyori(e, n, 20, 3)
                 RaiDtSyori(e, n, -10, 0)
                 Dim c As Integer = Int((e + 1000) * 0.08), r As Integer = Int((n - 1000) * 0.12) - 40
                 Assert.Equal(4, RaiMesyu(c, r, 0))                    ' 1 + multiplicity 3
                 Assert.Equal(1, RaiMesyu(c, r, 1))
                 Assert.Equal(90, RaiMesyu(c, r, 2))                   ' 30 + 20*3
                 Assert.Equal(10, RaiMesyu(c, r, 3))
                 AnswerFileDialog(mes)
                 Form2.RaiMesyuPut_Click(Form2.RaiMesyuPut, New EventArgs())
                 Assert.Equal(4L * (4 + 571 * 523 * 4), New FileInfo(mes).Length)
                 ' In a folder with a dot in its name, a name without extension is saved there as .mes.
                 Dim dotted As String = Directory.CreateDirectory(Path.Combine(DataDir, "m.n")).FullName
                 AnswerFileDialog(Path.Combine(dotted, "mesh"))
                 Form2.RaiMesyuPut_Click(Form2.RaiMesyuPut, New EventArgs())
                 Assert.True(File.Exists(Path.Combine(dotted, "mesh.mes")))
                 ' 読み込み(追記) adds the file cell by cell.
                 AnswerFileDialog(mes)
                 Form2.RaiMesyuGet_Click(Form2.RaiMesyuGet(1), New EventArgs())
                 Assert.Equal(8, RaiMesyu(c, r, 0))
                 Assert.Equal(8, RaiMesyuMax(0))
                 File.Delete(mes)
                 ' 全雷撃数 shows the mesh with its legend.
                 Form2.RaiMs_Click(Form2.RaiMs(2), New EventArgs())
                 Assert.Equal(3, RaiMsSel)
                 Assert.True(Form2.Picture3.Visible)
                 Form2.RaiMs_Click(Form2.RaiMs(2), New EventArgs())
                 Assert.Equal(0, RaiMsSel)
             End Sub)
    End Sub

    '---------------------------------------------------------------- 雷表示色 and 時間変化確認
    <Fact>
    Public Sub StrikesDrawnHiddenAndTimeWindow()
        StartProgram()
        Dim t0 As Integer = CDeL(Now)
        OnUi(Sub()
                 ' 座標検索 to 142E 43.4N (away from the equipment), then one strike 100 px either side.
                 For i As Integer = 0 To 5 : Form2.Text8(i).Text = "" : Next
                 Form2.Text8(0).Text = "142" : Form2.Text8(3).Text = "43.4"
                 Form2.IdoKeido(0).Checked = False : Form2.IdoKeido(1).Checked = True
                 Form2.Command19_Click(Nothing, New EventArgs())
                 Dim n As Single = YN + D_Gps(1), e1 As Single = XE + D_Gps(0) - 100 * Xpc, e2 As Single = XE + D_Gps(0) + 100 * Xpc
                 Dim f As String = WriteUALF("draw.UALF", Strike(t0 - 600, n, e1, 25, 0), Strike(t0 - 60, n, e2, 30, 0))
                 Form2.GColor_Click(Form2.GColor(1), New EventArgs())     ' 30分
                 LoadLatest(f)
                 Assert.Equal(QB(12), StrikeColor(n, e1))                 ' newer than 30 minutes
                 ' 雷情報を表示しない
                 Form2.NoRai_Click(Form2.NoRai, New EventArgs())
                 Assert.NotEqual(QB(12), StrikeColor(n, e1))
                 Form2.NoRai_Click(Form2.NoRai, New EventArgs())
                 Assert.Equal(QB(12), StrikeColor(n, e1))
                 ' 発生時刻 with 雷時刻指定: only strikes within ±Text5 s of the time keep colour 0.
                 Form2.GColor_Click(Form2.GColor(3), New EventArgs())
                 Form2.Text4(0).Text = Format(CDeW(t0 - 600), "yyyy/MM/dd")
                 Form2.Text4(1).Text = Format(CDeW(t0 - 600), "HH:mm:ss")
                 Form2.Text5.Text = "120"
                 Form2.Command5.PerformClick()
                 Assert.Equal(QB(12), StrikeColor(n, e1))
                 Assert.Equal(QB(7), StrikeColor(n, e2))
                 Form2.GColor_Click(Form2.GColor(1), New EventArgs())
             End Sub)
    End Sub

    '---------------------------------------------------------------- Form1's ﾌﾗﾝｸﾘﾝJP items, 雲間雷も表示, 接地 and playback
    <Fact>
    Public Sub Form1FranklinItemsLoadAndAppend()
        StartProgram()
        Dim f As String = Path.Combine(DataDir, "franklin1.txt")
        File.WriteAllLines(f, New String() {"2024/07/15 12:00:00".PadRight(30) & "43.1234 141.5678".PadRight(41) & "-25.0 ".PadRight(23)})
        OnUi(Sub()
                 ' Form1's ファイル → ﾌﾗﾝｸﾘﾝJP雷DT読み込み(新規), then (追記); the list shows the kA.
                 AnswerFileDialog(f)
                 Form1.FrnkLood_Click(Form1.FrnkLood(0), New EventArgs())
                 AnswerFileDialog(f)
                 Form1.FrnkLood_Click(Form1.FrnkLood(1), New EventArgs())
                 Assert.Equal(1, RaiN)
                 Assert.Equal("-25", Form1.DGV(8, 1).Value)
             End Sub)
    End Sub

    <Fact>
    Public Sub CloudFlashesAndEarthingShowWhenChosen()
        StartProgram()
        Dim t0 As Integer = CDeL(Now)
        OnUi(Sub()
                 ViewAway(8)
                 Form2.GColor_Click(Form2.GColor(1), New EventArgs())     ' 30分
                 Dim n As Single = YN + D_Gps(1), e As Single = XE + D_Gps(0)
                 LoadLatest(WriteUALF("cloud.UALF", Strike(t0 - 60, n, e, 20, 1)))
                 Assert.Equal(QB(12), Shown(Sub() Form2.C_Rai_Click(Form2.C_Rai, New EventArgs()), Function() StrikeColor(n, e)))
                 Form2.C_Rai_Click(Form2.C_Rai, New EventArgs())
                 ' 接地: an earthing letter (Ａ, R1 > 0: QBColor(12), red, smoothed at its edges) 50 px left of the centre.
                 WriteDat(DataDir, "EDtF.dat", New Single() {CSng(XE - 50 * Xpc - 142), CSng(YN - 42)}, New Byte() {1, 0, 0}, New Short() {50, 10})
                 Dim x As Integer = MapSizX / 2 - 50, y As Integer = MapSizY / 2
                 Assert.True(Shown(Sub() Form2.Earth_Click(Form2.Earth, EventArgs.Empty),
                                   Function() Enumerable.Range(0, 400).Any(Function(k) CType(Form2.Picture1.Image, Bitmap).GetPixel(x + k Mod 20, y + k \ 20).R - CType(Form2.Picture1.Image, Bitmap).GetPixel(x + k Mod 20, y + k \ 20).G > 100)))
                 Form2.Earth_Click(Form2.Earth, EventArgs.Empty)
             End Sub)
    End Sub

    <Fact>
    Public Sub PlaybackShowsEachStrike()
        StartProgram()
        Dim f As String = Path.Combine(DataDir, "playback.txt")
        OnUi(Sub()
                 ViewAway(8)
                 Form2.GColor_Click(Form2.GColor(1), New EventArgs())
                 ' Three positive strikes 5 minutes apart, 100 px apart across the map; 時間変化確認, then play.
                 Dim lines(2) As String
                 For k As Integer = 0 To 2
                     lines(k) = ("2024/07/15 12:" & Format(5 * k, "00") & ":00").PadRight(30) & (Format(YN + D_Gps(1), "00.0000") & " " &
                                 Format(XE + D_Gps(0) + (k - 1) * 100 * Xpc, "000.0000")).PadRight(41) & "25.0 ".PadRight(23)
                 Next
                 File.WriteAllLines(f, lines)
                 AnswerFileDialog(f)
                 Form2.FraiLoood_Click(Form2.FraiLoood(0), New EventArgs())
                 Form2.Check3.CheckState = CheckState.Checked             ' 時間変化確認
                 Dim at As Func(Of Integer, Func(Of Integer)) = Function(i) Function() StrikeColor(NCsin(RaiDt(i).Dt.N), ECsin(RaiDt(i).Dt.E))
                 Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                 Dim tick As Action = Sub() GetType(Form2).GetMethod("Timer2_Tick", flags).Invoke(Form2, New Object() {Form2.Timer2, EventArgs.Empty})
                 ' The first tick moves on to the second strike (HScroll1_Change's forward step), the next
                 ' redraws at 12:06.
                 Assert.Equal(QB(12), Shown(tick, at(1)))
                 Assert.Equal(1, Form2.HScroll1.Value)
                 Assert.Equal(QB(12), Shown(tick, at(1)))
                 Assert.Equal("24/07/15 12:06", Form2.Label2.Text)
                 ' Played on to the last strike's minute, it starts again from the first.
                 For k As Integer = 1 To 10
                     If Form2.HScroll1.Value > 0 Then tick()
                 Next
                 Assert.Equal("24/07/15 12:00", Form2.Label2.Text)
                 Form2.Check3.CheckState = CheckState.Unchecked
             End Sub)
    End Sub

End Class
