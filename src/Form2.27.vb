Option Strict Off
Option Explicit On

Partial Friend Class Form2

    ''' <summary>
    ''' Waits ms milliseconds while the window keeps answering (DoEvents).
    ''' </summary>
    Public Sub TimLoop(ByVal ms As Integer)
        Dim Tend As Long = Environment.TickCount + ms
        Do While Environment.TickCount < Tend
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Sets the Shape2 view frame to the part of the map that zoom level n covers around xPo/yPo:
    ''' half the width and height for each level above MapSiz.
    ''' </summary>
    Sub CasolV(ByVal n As Short)
        xC = MapSizX / 2 ^ (n - MapSiz)
        yC = MapSizY / 2 ^ (n - MapSiz)
        xL(0) = xPo - xC / 2 : xL(1) = xPo + xC / 2
        yL(0) = yPo - yC / 2 : yL(1) = yPo + yC / 2
        Shape2.Left = xL(0) : Shape2.Width = xC
        Shape2.Top = yL(0) : Shape2.Height = yC
        Picture1.Refresh() : Shape2_Vew()
    End Sub

    ''' <summary>
    ''' 座標検索 (Frame12): Text8(0..2) east and Text8(3..5) north in degrees, minutes and seconds.
    ''' With 世界測地 (IdoKeido(1)) checked the point is turned into the map's datum first.
    ''' Form1 calls this with no sender.
    ''' </summary>
    Public Sub Command19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command19.Click
        Dim Ex As Double = Val(Text8(0).Text) + Val(Text8(1).Text) / 60 + Val(Text8(2).Text) / 3600
        Dim Ny As Double = Val(Text8(3).Text) + Val(Text8(4).Text) / 60 + Val(Text8(5).Text) / 3600
        If IdoKeido(1).Checked Then
            JyX = 平面直角座標変換.日本測地変換X(Ny, Ex)
            JyY = 平面直角座標変換.日本測地変換Y(Ny, Ex)
        Else
            JyX = Ex
            JyY = Ny
        End If
        検索位置表示(2)
    End Sub

    ''' <summary>
    ''' Shows the searched point at Z18, as Command11_Click does: DNoJp 1 takes the centre from the
    ''' pole number in Text1, 2 from JyX/JyY.
    ''' </summary>
    Sub 検索位置表示(ByVal Jp As Short)
        MapSiz = 12
        Option1(11).Checked = True
        Picture1.Refresh()
        DNoJp = Jp
        Command1_Click(Command1, New System.EventArgs())
        DNoJp = 0
    End Sub

    ''' <summary>Draws the map again around its present centre.</summary>
    Sub 中心再表示()
        DNoJp = 0 : xPo = MapSizX / 2 : yPo = MapSizY / 2
        Hyouji()
    End Sub

    ''' <summary>雷データ更新: reloads the lightning file and redraws when it has changed.</summary>
    Public Sub NGR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NGR.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        If NewDTlood() = 1 Then
            Picture1.Image = Nothing
            Call JyusouHyouji()
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Redraws the map with every pinned callout of K_No (Tag &gt; 0 a conduit, &lt; 0 a manhole,
    ''' 0 a released slot) and its leader line, as PictureBox7/8_DoubleClick pin them.
    ''' </summary>
    Sub 管路_MH再表示()
        Dim I As Short, Kai As Short, PLx As Short, Dy As Short
        Dim Ax As Graphics, SPen As Pen
        Picture1.Image = Nothing
        Call JyusouHyouji()
        If Check1.Checked Then Kai = 2 Else Kai = 1
        Ax = AutoGraphics(Picture1)
        SPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(QBColor(8)), 1)
        For I = 0 To K_NoN
            If K_No(0, I) > 0 Then
                管路配置表示(Ax, K_No(1, I), K_No(2, I), K_No(0, I))
                Dy = 45 * Kai
            ElseIf K_No(0, I) < 0 Then
                マンホール情報表示(Ax, K_No(1, I), K_No(2, I), -K_No(0, I))
                Dy = 11 * Kai
            Else
                Continue For
            End If
            If K_No(3, I) - 20 > K_No(1, I) Then PLx = K_No(1, I) + 60 * Kai Else PLx = K_No(1, I)
            Ax.DrawLine(SPen, K_No(3, I), K_No(4, I), PLx, K_No(2, I) + Dy)
            Ax.DrawLine(SPen, K_No(1, I), K_No(2, I) + Dy, K_No(1, I) + 60 * Kai, K_No(2, I) + Dy)
        Next
        Ax.Dispose()
        Picture1.Refresh()
    End Sub

    ''' <summary>
    ''' Draws the digital parcel shapes of 地番Shape読込 over Picture1. The program holds no
    ''' loader or layout for that data, so there is nothing to draw.
    ''' </summary>
    Public Sub 地番Shape表示()
    End Sub

    ''' <summary>
    ''' Runs inside Form1_Load at Form2.Show(), after pasdt.txt is read: sets what the program reads
    ''' and nothing else sets, then draws the start view.
    ''' </summary>
    Private Sub Form2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' 1 outside the company network (and in the -G/F cache modes), -1 inside, where the NAS
        ' share answers.
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            全社外 = 1
            DefltPas = MyDir & "\teiden"
            If Dir(DefltPas, FileAttribute.Directory) = "" Then MkDir(DefltPas)
        Else
            NASCx = NASアクセス.NAS()
            If NASCx Then 全社外 = -1 Else 全社外 = 1
            ' The default branch's data folder is the one the settings name (SoChk/SoPas), as in
            ' SoudenLood; without it, the data folder of the command line.
            If SoChk = 1 Then DefltPas = SoPas Else DefltPas = MyDir
        End If
        F2 = 1
        雷表示 = 1
        ' The municipality names that the outage tables and the load readout show by code.
        SetDt()
        MapColor = 1
        If GR3Ds = 0 Then GR3Ds = 4
        GR3D = GR3Ds
        G3D(19).Checked = False
        G3D(GR3D).Checked = True
        For i As Short = 3 To 10
            Combo1.Items.Add(CStr(i))
        Next
        Combo1.SelectedIndex = 1
        ToolTip1.Tag = -1

        ' The saved start position (HPoji) gives size, zoom and centre; without it the whole
        ' area (全道) is shown around the saved centre.
        If HPojisyon(0) = 1 Then
            Select Case HPojisyon(4)
                Case 1600 : MapBic_Click(MapBic(1), New System.EventArgs())
                Case 2400 : MapBic_Click(MapBic(2), New System.EventArgs())
                Case 4000 : MapBic_Click(MapBic(3), New System.EventArgs())
                Case Else : MapBic_Click(MapBic(0), New System.EventArgs())
            End Select
            Sizu = HPojisyon(3)
        Else
            MapBic_Click(MapBic(0), New System.EventArgs())
            Sizu = 0
        End If
        MapSiz = Sizu
        Option1(Sizu).Checked = True
        XE = HPojisyon(1) : YN = HPojisyon(2)
        ' No saved centre (a first start without pasdt.txt): the middle of the area that the sheet
        ' codes cover (CDnoNow: N41-46, E139-146.6).
        If XE = 0 Then XE = (139 + 146.6) / 2 : YN = (41 + 46) / 2
        中心再表示()
    End Sub

    ''' <summary>
    ''' Loads branch n's data at the start. Sitn_Click loads only when the branch changes, so the
    ''' branch that is already current (SitenCx = n) is loaded through it from another index.
    ''' </summary>
    Public Sub 支店選択(ByVal n As Short)
        If SitenCx = n And HiDtn = 0 Then SitenCx = (n + 1) Mod 11
        Sitn_Click(Sitn(n), New System.EventArgs())
    End Sub

    ''' <summary>デフォルト支店: the branch loaded at the next start (SVNo, saved by AEnd_Click).</summary>
    Private Sub MapSV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MapSV.Click
        Dim Index As Short = MapSV.GetIndex(eventSender)
        MapSV(SVNo).Checked = False
        SVNo = Index
        MapSV(Index).Checked = True
    End Sub

    ''' <summary>Runs the tile-cache delete batch queued in Tag once, hidden, as Google.3 does without the timer.</summary>
    Private Sub MapTimer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MapTimer.Tick
        MapTimer.Enabled = False
        If CStr(MapTimer.Tag) <> "" Then Shell("""" & CStr(MapTimer.Tag) & """", AppWinStyle.Hide, False)
    End Sub

End Class
