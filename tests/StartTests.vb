''' <summary>
''' These tests cover start-up, the settings dialog, the start position and zone-12 plane
''' coordinates, and each runs its checks on the UI thread through OnUi. Most call StartProgram
''' first, then change program-wide state such as HPojisyon, XE, YN and HosyuDir, or files in
''' DataDir such as pasdt.txt and StatMap.png. A Finally block puts back the state that later tests
''' rely on. The settings dialog URLForm is driven by handlers attached to its VisibleChanged or
''' Shown events before FSet_Click opens it, so the assertions after the click read what the closed
''' dialog left behind.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub SettingsDialogKeepsTheSettingsOnCancel()
        StartProgram()
        OnUi(Sub()
                 Dim f As URLForm = AlreZo.My.MyProject.Forms.URLForm
                 ' Opens the dialog from Form2 (設定) and, once it shows, does what the user does.
                 Dim use As Action(Of Action) = Sub(act)
                                                    ' h starts as Nothing so that the lambda can refer
                                                    ' to itself in RemoveHandler.
                                                    Dim h As EventHandler = Nothing
                                                    h = Sub()
                                                            RemoveHandler f.VisibleChanged, h
                                                            f.BeginInvoke(act)
                                                        End Sub
                                                    AddHandler f.VisibleChanged, h
                                                    Form2.FSet_Click(Form2.FSet, EventArgs.Empty)
                                                End Sub
                 Dim hosyu As String = HosyuDir
                 use(Sub()
                         f.Text7.Text = DataDir & "/typed"
                         f.Command2.PerformClick()
                     End Sub)
                 ' After Command2 (cancel), Text7 shows the saved HosyuDir again instead of the
                 ' typed path.
                 Assert.Equal(hosyu, f.Text7.Text)
                 ' Command1 with the text left untouched must leave HosyuDir as it was.
                 use(Sub() f.Command1.PerformClick())
                 Assert.Equal(hosyu, HosyuDir)
             End Sub)
    End Sub

    <Fact>
    Public Sub StartReadsSettingsAndLoadsTheDefaultBranch()
        StartProgram()
        OnUi(Sub()
                 Assert.True(Form2.Visible)
                 Assert.Equal(DataDir, MyDir)
                 Assert.Equal(DataDir, DefltPas)
                 Assert.Equal(141.35, StartView(0), 3)
                 Assert.Equal(43.06, StartView(1), 3)
                 Assert.Equal(1100, StartView(2))
                 Assert.Equal(1, StartView(3))
                 Assert.Equal(0, StartView(4))
                 Assert.Equal(2, GR3Ds)
             End Sub)
    End Sub

    <Fact>
    Public Sub FirstStartWithoutSettingsShowsTheCoveredAreaAndMoves()
        StartProgram()
        OnUi(Sub()
                 ' Form2's Load as a start without pasdt.txt meets it (no start position, no
                 ' centre); then the start is put back.
                 Dim saved() As Single = CType(HPojisyon.Clone(), Single())
                 Try
                     Array.Clear(HPojisyon, 0, 6)
                     Form2.Combo1.Items.Clear()
                     ' OnLoad is protected, so reflection runs Form2's load again with no start
                     ' position and an empty Combo1.
                     GetType(Form).GetMethod("OnLoad", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form2, New Object() {EventArgs.Empty})
                     ' With no start values, the view falls on 142.8E 43.5N at Sizu 0.
                     Assert.Equal(142.8, XE, 4)
                     Assert.Equal(43.5, YN, 4)
                     Assert.Equal(0S, Sizu)
                     ' A map click 100 px right of the centre moves the map there.
                     Dim E As Double = XE + 100 * Xpc
                     xPo = MapSizX / 2 + 100 : yPo = MapSizY / 2
                     Form2.Command1_Click(Form2.Command1, EventArgs.Empty)
                     Assert.Equal(E, XE, 6)
                 Finally
                     Array.Copy(saved, HPojisyon, 6)
                     ' HPojisyon(1) and (2) give the start longitude and latitude, and 中心再表示
                     ' redraws the map there.
                     XE = HPojisyon(1) : YN = HPojisyon(2) : Form2.中心再表示()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub HomePositionKeepsItsMapImageInTheDataFolderUntilCleared()
        StartProgram()
        OnUi(Sub()
                 Dim saved() As Single = CType(HPojisyon.Clone(), Single())
                 Dim png As String = Path.Combine(DataDir, "StatMap.png"), pas As String = Path.Combine(DataDir, "pasdt.txt")
                 ' A background image gives HPoji(0) something to save as StatMap.png.
                 Form2.Panel1.BackgroundImage = New Bitmap(8, 8)
                 Try
                     Form2.HPoji_Click(Form2.HPoji(0), EventArgs.Empty)
                     Assert.True(File.Exists(png))
                     Assert.StartsWith("1 ", Trim(File.ReadAllLines(pas)(18)))
                     Form2.HPoji_Click(Form2.HPoji(1), EventArgs.Empty)
                     Assert.False(File.Exists(png))
                     Assert.StartsWith("0 ", Trim(File.ReadAllLines(pas)(18)))
                     ' Clearing again, with no image left, goes through too.
                     Form2.HPoji_Click(Form2.HPoji(1), EventArgs.Empty)
                 Finally
                     Form2.Panel1.BackgroundImage = Nothing
                     Array.Copy(saved, HPojisyon, 6)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub PlaneRectangularZone12RoundTrip()
        ' On the UI thread: the program's drawing there uses the same conversion state.
        OnUi(Sub()
                 ' Zone 12's origin is 44N 142.25E: X/Y are metres north/east of it.
                 Dim E As Double = 142.25, N As Double = 44.0
                 ' At the zone origin both plane coordinates are 0 to one decimal place.
                 Assert.Equal(0, 平面直角座標変換.X座標(12, E, N, 0), 1)
                 Assert.Equal(0, 平面直角座標変換.Y座標(12, E, N, 0), 1)
                 E = 141.35 : N = 43.06
                 Dim X As Double = 平面直角座標変換.X座標(12, E, N, 0)
                 Dim Y As Double = 平面直角座標変換.Y座標(12, E, N, 0)
                 ' 43.06N 141.35E lies south-west of the origin, about 104 km south and 73 km
                 ' west.
                 Assert.InRange(X, -105000, -103000)
                 Assert.InRange(Y, -74000, -72000)
                 ' Converting back with φ and λ must return the start point to 5 decimal places.
                 Assert.Equal(N, 平面直角座標変換.φ(12, X, Y, 0), 5)
                 Assert.Equal(E, 平面直角座標変換.λ(12, X, Y, 0), 5)
             End Sub)
    End Sub

    <Fact>
    Public Sub SettingsDialogChangesAreSavedInPasdt()
        StartProgram()
        OnUi(Sub()
                 Dim f As URLForm = AlreZo.My.MyProject.Forms.URLForm
                 Dim ok As EventHandler = Sub()
                                              f.Text5.Text = DataDir & "/branch"
                                              f.Text7.Text = DataDir & "/hosyu2"
                                              f.Command1.PerformClick()
                                          End Sub
                 AddHandler f.Shown, ok
                 Form2.FSet_Click(Form2.FSet, EventArgs.Empty)
                 ' Removing the handler keeps later openings of the dialog from changing the
                 ' settings again.
                 RemoveHandler f.Shown, ok
                 ' HosyuDir comes back with a backslash appended to the typed path.
                 Assert.Equal(DataDir & "/hosyu2\", HosyuDir)
                 ' 開始位置解除 writes the settings (and removes the start image).
                 File.WriteAllText(Path.Combine(DataDir, "StatMap.png"), "")
                 Form2.HPoji_Click(Form2.HPoji(1), EventArgs.Empty)
                 Dim lines() As String = File.ReadAllLines(Path.Combine(DataDir, "pasdt.txt"))
                 Assert.Equal(DataDir & "/branch", lines(9))
                 Assert.Equal(DataDir & "/hosyu2\", lines(17))
             End Sub)
    End Sub

End Class
