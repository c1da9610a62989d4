Option Strict Off
Option Explicit On

Partial Friend Class Form2

    '付箋 (sticky notes): FusnDt/FusnN in Fusen.dat of the branch folder (FusenLoed, FusenSave, FusenPR).

    ''' <summary>付箋表示: shows or hides the notes. FusenPR loads Fusen.dat when nothing is loaded.</summary>
    Public Sub FusenMe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FusenMe.Click
        If FusenMe.Checked = True Then
            FusenMe.Checked = False
        Else
            FusenMe.Checked = True
        End If
        Call JyusouHyouji()
    End Sub

    ''' <summary>ラベル表示: the note texts beside the note marks (FusenPR).</summary>
    Public Sub FusenLB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FusenLB.Click
        If FusenLB.Checked = True Then
            FusenLB.Checked = False
        Else
            FusenLB.Checked = True
        End If
        Call JyusouHyouji()
    End Sub

    ''' <summary>開く: opens the shared-folder link of the note being edited.</summary>
    Public Sub Button6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button6.Click
        If Trim(TextBox6.Text) <> "" Then UrlOpen(Trim(TextBox6.Text))
    End Sub

    ''' <summary>
    ''' 登録: GroupBox1.Tag -1 adds a note (Kei(3) 付箋登録 + Command14), otherwise it is the index of
    ''' the note opened by a right click. TextBox5.Tag/TextBox6.Tag hold the point with the 142/42
    ''' offsets added.
    ''' </summary>
    Public Sub Button7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button7.Click
        Dim i As Integer
        If GroupBox1.Tag = -1 Then
            ' Notes of the branch folder that others may have added are read in first.
            Call FusenLoed()
            FusnN = FusnN + 1
            ReDim Preserve FusnDt(FusnN)
            i = FusnN
        Else
            i = GroupBox1.Tag
        End If
        FusnDt(i).x = TextBox5.Tag - 142
        FusnDt(i).y = TextBox6.Tag - 42
        FusnDt(i).Msg = TextBox5.Text
        FusnDt(i).URL = Trim(TextBox6.Text)
        Call FusenSave()
        FusenMe.Checked = True
        Button10_Click(Button10, New System.EventArgs())
        Call JyusouHyouji()
    End Sub

    ''' <summary>削除: removes the note opened by a right click (FusenSave drops the file when none is left).</summary>
    Public Sub Button8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button8.Click
        Dim i As Integer
        For i = GroupBox1.Tag To FusnN - 1
            FusnDt(i) = FusnDt(i + 1)
        Next
        FusnN = FusnN - 1
        If FusnN >= 0 Then ReDim Preserve FusnDt(FusnN)
        Call FusenSave()
        Button10_Click(Button10, New System.EventArgs())
        Call JyusouHyouji()
    End Sub

    ''' <summary>
    ''' 場所修正: puts the 付箋登録 cross (Shape3) on the note; after it is dragged, Command14 opens
    ''' GroupBox1 again with the new point and 登録 stores it in the same note (GroupBox1.Tag kept).
    ''' </summary>
    Public Sub Button9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button9.Click
        GroupBox1.Visible = False
        Kei(3).Checked = True
        Command14.Text = "付箋登録"
        Call Shape3_Mov(CShort((TextBox5.Tag - XE) / Xpc + MapSizX / 2), CShort((YN - TextBox6.Tag) / Ypc + MapSizY / 2), True)
        フレーム()
    End Sub

    ''' <summary>ｷｬﾝｾﾙ: closes GroupBox1 and ends 付箋登録 without changing the notes.</summary>
    Public Sub Button10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button10.Click
        GroupBox1.Visible = False
        Shape3.Visible = False
        Kei(3).Checked = False
        Command14.Visible = False
        TextBox5.Text = ""
        TextBox6.Text = ""
        フレーム()
        Picture1.Refresh()
    End Sub

    ''' <summary>
    ''' KMLファイル読込: the points of every coordinates element (lon,lat[,alt], world datum) become
    ''' the Kml_XY track that Kml_Pr draws, as ドローン飛行データ表示 does for a flight CSV.
    ''' </summary>
    Public Sub KMLファイル読込_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles KMLファイル読込.Click
        Dim ss As String()
        Dim Kml As New System.Xml.XmlDocument
        Dim ofd As New OpenFileDialog()
        ofd.Title = "KMLファイルの読み込み"
        ofd.Filter = "KML ファイル|*.kml|すべてのファイル|*.*"
        If ofd.ShowDialog() = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Kml.Load(ofd.FileName)
            Kml_N = 0
            Erase Kml_XY
            For Each Crd As System.Xml.XmlNode In Kml.GetElementsByTagName("coordinates")
                For Each Pt As String In Crd.InnerText.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                    ss = Split(Pt, ",")
                    ReDim Preserve Kml_XY(Kml_N)
                    Kml_XY(Kml_N).x = Val(ss(0)) - 142
                    Kml_XY(Kml_N).y = Val(ss(1)) - 42
                    If UBound(ss) > 1 Then Kml_XY(Kml_N).H = Val(ss(2))
                    Kml_N += 1
                Next
            Next
            ' Kml_N becomes the last index, as for the flight CSV.
            Kml_N -= 1
            JyusouHyouji()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' 現在位置表示: opens SerialPort1 (its own port settings; DataReceived falls back to 4800 baud)
    ''' and starts GPSTimer, which draws the position; off stops both.
    ''' </summary>
    Public Sub 現在位置表示ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 現在位置表示ToolStripMenuItem.Click
        If 現在位置表示ToolStripMenuItem.Checked = False Then
            Try
                If Not SerialPort1.IsOpen Then SerialPort1.Open()
            Catch ex As Exception
                MsgBox("GPS (" & SerialPort1.PortName & ") : " & ex.Message)
                Exit Sub
            End Try
            現在位置表示ToolStripMenuItem.Checked = True
            中心移動ToolStripMenuItem.Enabled = True
            GPSTimer.Enabled = True
        Else
            現在位置表示ToolStripMenuItem.Checked = False
            中心移動ToolStripMenuItem.Checked = False
            中心移動ToolStripMenuItem.Enabled = False
            GPSTimer.Enabled = False
            If SerialPort1.IsOpen Then SerialPort1.Close()
            Picture1.Refresh()
        End If
    End Sub

    ''' <summary>中心移動: GPSTimer_Tick keeps the map centred on the position while checked.</summary>
    Public Sub 中心移動ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 中心移動ToolStripMenuItem.Click
        If 中心移動ToolStripMenuItem.Checked = True Then
            中心移動ToolStripMenuItem.Checked = False
        Else
            中心移動ToolStripMenuItem.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' 保守情報読み込み → ポイント情報. Read in the order of its sibling k1Mesyu (メッシュ情報):
    ''' Int16 HColMax, HCol(0..HColMax) class labels, Int32 HoDTMax, then per point HDnxy (x-142,
    ''' y-42), HColDT (value, colour index, mark index) and HTxtDT (40-byte comment), the name
    ''' (20 characters, read as k1Mesyu reads MDTName), Keijyou (21 mark characters, read the same
    ''' way) and KeijyouName(0..20) (20 bytes each). HPoint_Click then draws the legend and the points.
    ''' </summary>
    Public Sub PDtLood_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PDtLood.Click
        Dim Kensu As Integer
        Dim GD As New OpenFileDialog

        GD.Title = "ポイント情報の読み込み"
        GD.Filter = "dat ファイル (*.dat)|*.dat|すべてのファイル|*.*"

        If GD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            FileOpen(56, GD.FileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileGet(56, HColMax, 1)
            ReDim HCol(HColMax)
            FileGet(56, HCol)
            FileGet(56, HoDTMax)
            ReDim HDnxy(2 * HoDTMax + 1), HColDT(3 * HoDTMax + 2), HTxtDT(HoDTMax)
            FileGet(56, HDnxy)
            FileGet(56, HColDT)
            FileGet(56, HTxtDT)
            Kensu = Seek(56)
            HDTName = Space(40)
            FileGet(56, HDTName, -1)
            HDTName = Mid(HDTName, 1, 20)
            Kensu = Kensu + System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(HDTName)
            Keijyou = Space(42)
            FileGet(56, Keijyou, Kensu)
            Keijyou = Mid(Keijyou, 1, 21)
            Kensu = Kensu + System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(Keijyou)
            FileGet(56, KeijyouName, Kensu)
            FileClose(56)

            HosyuV.Enabled = True
            HPoint(0).Checked = False
            HPoint_Click(HPoint(0), New System.EventArgs())
        End If
    End Sub

    ''' <summary>低圧線停電エリア表示: JyusouHyouji runs 停電低圧線検索 while checked.</summary>
    Public Sub ToolStripMenuItem2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItem2.Click
        If ToolStripMenuItem2.Checked = True Then
            ToolStripMenuItem2.Checked = False
        Else
            ToolStripMenuItem2.Checked = True
        End If
        Call JyusouHyouji()
    End Sub

End Class
