' Shared by the tests: one UI thread on which the program's default forms live (My.Forms keeps
' them per thread), the program started once as its users start it, and a data folder written
' in the program's own record layouts.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: TestCollectionOrderer("AlreZo.Tests.ByName", "AlreZo.Tests")>
<Assembly: TestCaseOrderer("AlreZo.Tests.ByName", "AlreZo.Tests")>

''' <summary>The tests share one running program, so they run in one fixed order: by name.</summary>
Public Class ByName
    Implements ITestCollectionOrderer, ITestCaseOrderer

    Public Function OrderTestCollections(ByVal collections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return collections.OrderBy(Function(c) c.DisplayName, StringComparer.Ordinal)
    End Function

    Public Function OrderTestCases(Of TTestCase As ITestCase)(ByVal testCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements ITestCaseOrderer.OrderTestCases
        Return testCases.OrderBy(Function(t) t.DisplayName, StringComparer.Ordinal)
    End Function
End Class

Friend Module TestData
    Private ui As Control
    Private started As Boolean
    ''' <summary>The data folder the program was started on (MyDir).</summary>
    Public DataDir As String
    ''' <summary>XE, YN, MapSizX, HiDtn and KaiDtn right after the start, before a test moves them.</summary>
    Public StartView() As Double

    ''' <summary>Runs body on the UI thread and rethrows what it throws.</summary>
    Public Sub OnUi(ByVal body As Action)
        If ui Is Nothing Then
            Dim ready As New Threading.ManualResetEvent(False)
            Dim t As New Threading.Thread(Sub()
                                              ui = New Control()
                                              ui.CreateControl()
                                              Dim h As IntPtr = ui.Handle
                                              ready.Set()
                                              Application.Run()
                                          End Sub)
            t.IsBackground = True
            t.SetApartmentState(Threading.ApartmentState.STA)
            t.Start()
            ready.WaitOne()
            ' At the run's end the runtime aborts this thread; park it first, so that it is not
            ' stopped inside a paint (which makes Mono's exit code fail).
            AddHandler AppDomain.CurrentDomain.ProcessExit,
                Sub()
                    Dim parked As New Threading.ManualResetEvent(False)
                    ui.BeginInvoke(Sub()
                                       parked.Set()
                                       Threading.Thread.Sleep(Threading.Timeout.Infinite)
                                   End Sub)
                    parked.WaitOne(5000)
                End Sub
        End If
        Dim err As Exception = Nothing
        ui.Invoke(Sub()
                      Try
                          body()
                      Catch ex As Exception
                          err = ex
                      End Try
                  End Sub)
        If err IsNot Nothing Then Throw New Exception(err.ToString(), err)
    End Sub

    ''' <summary>Starts the program once with mode word "1" and a new data folder: Form1 reads
    ''' pasdt.txt and opens Form2.</summary>
    Public Sub StartProgram()
        If started Then Return
        ' Mono's file dialogs first open on the desktop folder and stop on a message box where it is missing.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        DataDir = NewDataFolder()
        OnUi(Sub()
                 CommandL = "1 " & DataDir
                 AlreZo.My.MyProject.Forms.Form1.Show()
                 StartView = New Double() {XE, YN, MapSizX, HiDtn, KaiDtn}
             End Sub)
        started = True
    End Sub

    ''' <summary>Shows the map at zoom z around lon/lat with the given layers, as 表示 does.</summary>
    Public Sub View(ByVal z As Short, ByVal lon As Double, ByVal lat As Double)
        Form2.Picture1.Image = Nothing
        Sizu = z : MapSiz = z : JyX = lon : JyY = lat : DNoJp = 2
        Form2.Command1_Click(Form2.Command1, EventArgs.Empty)
        DNoJp = 0
    End Sub

    ''' <summary>Back to the start view (the whole area around 141.35/43.06) for the other tests.</summary>
    Public Sub Home()
        View(0, 141.35, 43.06)
    End Sub

    ''' <summary>A left click on the map at lon/lat, through Picture1's MouseDown (or another
    ''' mouse event, such as a move with no button).</summary>
    Public Sub ClickAt(ByVal lon As Double, ByVal lat As Double, Optional ByVal what As String = "OnMouseDown", Optional ByVal b As MouseButtons = MouseButtons.Left)
        Dim x As Integer = CInt((lon - XE) / Xpc + MapSizX / 2), y As Integer = CInt((YN - lat) / Ypc + MapSizY / 2)
        GetType(Control).GetMethod(what, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form2.Picture1, New Object() {New MouseEventArgs(b, 1, x, y, 0)})
    End Sub

    Public ReadOnly Property Form2 As Form2
        Get
            Return AlreZo.My.MyProject.Forms.Form2
        End Get
    End Property

    ''' <summary>
    ''' A data folder as a new user makes it: pasdt.txt (no map background, branch 0, start view
    ''' 141.35E 43.06N) and, for the default branch, two high-voltage spans of feeder 123456 with
    ''' one switch and one load near that point, and the pole table of those poles.
    ''' </summary>
    Public Function NewDataFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "alrezo-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        File.WriteAllText(Path.Combine(d, "pasdt.txt"), String.Join(vbLf, New String() {
            "none", "0", "2", "none", "none", d & "/none.UALF", "0", "", "0", d, "1", "none", "100", "0", "0", "none",
            "2", d & "/hosyu", "0 141.35 43.06 8 1100 800", "1", "0"}) & vbLf)
        WriteDat(d, "KouatuSen.dat", 1I, New Single() {-0.66, 1.06, -0.65, 1.06, -0.65, 1.06, -0.65, 1.07},
                 New Short() {38, 38}, New Integer() {123456, 123456}, New Short() {0, 0}, New Byte() {1, 1})
        WriteDat(d, "HiTeiden.dat", New Byte() {0, 0})
        ' The pole table: entry 0 and the three poles of the spans, none corrected.
        WriteDat(d, "DNoZure.dat", 3I, New Single() {0, 0, -0.66, 1.06, -0.65, 1.06, -0.65, 1.07}, New Short(7) {},
                 New Short(3) {}, New Short(7) {})
        WriteDat(d, "TKJ2_600.dat", 0I, New Integer() {0}, New Single(1) {})
        WriteDat(d, "KaiheikiN.dat", 0I, New Single() {-0.655, 1.06}, New Short() {1}, New Integer() {123456}, New String() {"A001"})
        WriteDat(d, "KaiJotai.dat", New Byte() {0})
        WriteDat(d, "Fuka.dat", 0I, New Single() {-0.652, 1.065}, New Integer() {123456}, New Short() {1},
                 New Short() {5, 0}, New Short() {101})
        WriteDat(d, "FukaTeiden.dat", New Byte() {0}, New Integer() {123456})
        Return d
    End Function

    ''' <summary>Answers the next file dialog with name: typed into the file name box, then Open/Save pressed.</summary>
    Public Sub AnswerFileDialog(ByVal name As String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim formType As Type = GetType(CommonDialog).GetNestedType("DialogForm", Reflection.BindingFlags.NonPublic)
                               For Each f As Form In Application.OpenForms
                                   If f.GetType() Is formType Then
                                       t.Stop()
                                       Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                       Dim dlg As Object = formType.GetField("owner", flags).GetValue(f)
                                       CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = name
                                       CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Writes the parts (Integer counts and arrays) one after another with FilePut, as the
    ''' program's loaders read them.</summary>
    Public Sub WriteDat(ByVal folder As String, ByVal name As String, ByVal ParamArray parts() As Object)
        Dim n As Integer = FreeFile()
        FileOpen(n, Path.Combine(folder, name), OpenMode.Binary, OpenAccess.Write)
        For Each p As Object In parts
            If TypeOf p Is Array Then FilePut(n, CType(p, Array)) Else FilePut(n, CInt(p))
        Next
        FileClose(n)
    End Sub
End Module
