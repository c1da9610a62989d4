Imports System.Drawing.Printing
Imports System.Math

Partial Friend Class Form2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Asks the public GSI elevation service for the height at the point shown in LBW. It then
    ''' posts the result on the next free Label5 beside the last clicked position (PimX, PimY). Each
    ''' successful call uses a new label, because PLN is advanced.
    ''' </summary>
    Private Sub 標高取得ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 標高取得ToolStripMenuItem.Click
        Dim uuu As String() = New String(2) {}
        Dim yyy As String()
        Dim lng As Double, lat As Double, R_Html As String

        Dim fff As Short() = New Short(1) {}

        ' Each comma-separated part of LBW.Text holds a two-character prefix before the number,
        ' and Mid(..., 3) drops it. For example, "xx136.91" gives 136.91. Val returns 0 if the
        ' rest is not numeric.
        yyy = Split(LBW.Text, ",")
        lng = Val(Mid(yyy(0), 3))
        lat = Val(Mid(yyy(1), 3))

        uuu(0) = "http://cyberjapandata2.gsi.go.jp/general/dem/scripts/getelevation.php?lon="
        uuu(1) = "&lat="
        'http://cyberjapandata2.gsi.go.jp/general/dem/scripts/getelevation.php?lon=136.910742&lat=35.170694&outtype=JSON
        uuu(2) = "&outtype=JSON"

        ' The URL is built as base & lon & "&lat=" & lat & "&outtype=JSON". The Doubles are turned
        ' into text by string concatenation.
        R_Html = GetWebHtml(uuu(0) & lng & uuu(1) & lat & uuu(2))
        ' The height is taken as the text between the first ":" and the first ",". For a reply
        ' beginning {"elevation":12.3, the ":" is at 13 and the "," is at 18, so Mid(…, 14, 4)
        ' gives "12.3".
        fff(0) = InStr(R_Html, ":")
        fff(1) = InStr(R_Html, ",")
        ' If the reply lacks either character, no label is shown and PLN is left unchanged.
        If fff(0) > 0 And fff(1) > 0 Then
            R_Html = Mid(R_Html, fff(0) + 1, fff(1) - fff(0) - 1)
            Label5(PLN).Visible = True
            Label5(PLN).Top = PimY + 5
            Label5(PLN).Left = PimX + 5
            Label5(PLN).Text = "標高" & R_Html & "m"
            PLN += 1
        End If

    End Sub

    ''' <summary>
    ''' ToolTip1.Tag holds the index into PotoURLDT of the photo under the cursor. It is used as the
    ''' key by every photo menu handler below.
    ''' </summary>
    Private Sub 開くToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 開くToolStripMenuItem.Click
        '----------------------------------------------------------
        '        別ウインドウで表示 
        '----------------------------------------------------------
        '
        Dim Kz As String
        Me.Cursor = Cursors.WaitCursor
        ToolTip1.SetToolTip(Picture1, "少しお待ちください。")
        ' When 設備画像 is checked, the file sits on the share in a subfolder named after the first
        ' two characters of its name. Otherwise the stored URL is used as it stands.
        If 設備画像.Checked Then
            Kz = "\\10.127.252.69\map\360\" & Mid(PotoURLDT(ToolTip1.Tag).URL, 1, 2) & "\" & PotoURLDT(ToolTip1.Tag).URL.TrimEnd()
        Else
            Kz = PotoURLDT(ToolTip1.Tag).URL.TrimEnd()
        End If
        ' Names containing ".360" are not launched. Every other path is handed to Process.Start,
        ' which opens it with the program registered for it.
        If InStrRev(Kz, ".360") > 0 Then
        Else
            Dim Kzz As Process = Process.Start(Kz)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ダウンロードToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ダウンロードToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ToolTip1.SetToolTip(Picture1, "少しお待ちください。")
        ' The same two-character subfolder rule as the open handler locates the file. It is saved
        ' to the user's Pictures folder under its own trimmed name.
        FileCopy("\\10.127.252.69\map\360\" & Mid(PotoURLDT(ToolTip1.Tag).URL, 1, 2) & "\" & PotoURLDT(ToolTip1.Tag).URL.Trim, System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures) & "\" & PotoURLDT(ToolTip1.Tag).URL.Trim)
        ToolTip1.SetToolTip(Picture1, "マイピクチャに" & PotoURLDT(ToolTip1.Tag).URL.Trim & "で保存しました。")
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub IEで開くToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IEで開くToolStripMenuItem.Click
        Dim Ss As String() = New String(0) {}
        Me.Cursor = Cursors.WaitCursor
        ToolTip1.SetToolTip(Picture1, "少しお待ちください。")
        ' Reads a fixed 2000-byte block of the panorama page template. Space(2000) sizes the
        ' string, so FileGet knows how many bytes to read.
        FileOpen(56, "\\10.127.252.69\map\360\panorama\index4.BAK", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        Ss(0) = Space(2000)
        FileGet(56, Ss(0))
        FileClose()
        ' The template's placeholders are replaced: "/SS/" becomes the photo's two-character
        ' folder, and the dummy file name becomes the real one. TrimEnd then removes the padding
        ' spaces left after the text.
        Ss(0) = Replace(Ss(0), "/SS/", "/" & Mid(PotoURLDT(ToolTip1.Tag).URL, 1, 2) & "/")
        Ss(0) = Replace(Ss(0), "SS_DDDDDDDD_HHHHHH.360.jpg", PotoURLDT(ToolTip1.Tag).URL.TrimEnd())
        Ss(0) = Ss(0).TrimEnd()
        ' The filled-in page is written to a shared HTML file. The viewer URL opened below serves
        ' that file.
        FileOpen(56, "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\index2.html", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
        FilePut(56, Ss(0))
        FileClose()
        ' Polls once per TimLoop(1000) for at most 11 rounds (III goes 1 to 11). It stops early as
        ' soon as Dir reports the file gone, then opens the viewer page regardless.
        Dim III As Short = 0
        Do
            TimLoop(1000)
            If Dir("\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\index2.html") = "" Then Exit Do
            III += 1
        Loop Until III > 10

        UrlOpen("http://10.127.252.69/MAP/360/panorama/index2.html")
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub _raiLoood_0_Click(sender As Object, e As EventArgs) Handles _raiLoood_0.Click
    End Sub

    ''' <summary>
    ''' The All menu items act like radio buttons. The item at All_E is unchecked, the clicked one
    ''' is checked and stored as the new All_E, and the map is redrawn. All_E must already be a
    ''' valid index.
    ''' </summary>
    Private Sub All_Click(eventSender As Object, eventArgs As EventArgs) Handles All.Click
        Dim Index As Short = All.GetIndex(eventSender)
        All(All_E).Checked = False
        All(Index).Checked = True
        All_E = Index
        JyusouHyouji()
    End Sub
    Private Sub プレビュー表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles プレビュー表示ToolStripMenuItem.Click
        PictureBox11.Image = Nothing
        PictureBox11.BackgroundImageLayout = ImageLayout.Zoom
        ' Shows the selected photo, scaled to fit, as the preview box background. The path uses
        ' the same two-character subfolder as the other photo handlers.
        PictureBox11.BackgroundImage = Image.FromFile(SysPas("\\10.127.252.69\map\360\" & Mid(PotoURLDT(ToolTip1.Tag).URL, 1, 2) & "\" & PotoURLDT(ToolTip1.Tag).URL.Trim))
        PictureBox11.Visible = True
    End Sub

    ''' <summary>
    ''' Loads a drone flight CSV into Kml_XY. Kml_N ends as the index of the last stored point, or
    ''' -1 if none was stored. The map is then redrawn.
    ''' </summary>
    Private Sub ドローン飛行データ表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ドローン飛行データ表示ToolStripMenuItem.Click
        Dim wString As String
        Dim wx, wy As Double
        Dim wDT As DateTime
        Dim wSec As Short
        Dim wS As Short
        Dim ss As String()
        Dim ofd As New OpenFileDialog()
        ofd.Title = "ドローン飛行データデータの読み込み"
        ofd.Filter =
            "CSV ファイル|*.csv|すべてのファイル|*.*"
        If ofd.ShowDialog() = DialogResult.OK Then
            Kml_N = 0
            Me.Cursor = Cursors.WaitCursor
            FileOpen(1, ofd.FileName, OpenMode.Input)
            ' The first line is read and discarded as the header.
            wString = LineInput(1)
            Do Until EOF(1)
                wString = LineInput(1)
                ' The array grows for every line, but Kml_N only advances for kept rows. A skipped
                ' line's slot is therefore overwritten by the next one.
                ReDim Preserve Kml_XY(Kml_N)
                ss = Split(wString, ",")
                wDT = CDate(ss(0))
                ' Only the first row of each new timestamp second is kept. wSec starts at 0, so a
                ' first row whose second is 0 is also skipped.
                If wSec <> Second(wDT) Then
                    wSec = Second(wDT)
                    ' S counts consecutive kept rows whose third column is "Recording" (1, 2, 3…).
                    ' Any other status stores 0 and restarts the count.
                    If ss(2) = "Recording" Then
                        wS += 1
                        Kml_XY(Kml_N).S = wS
                    Else
                        Kml_XY(Kml_N).S = 0
                        wS = 0
                    End If

                    Kml_XY(Kml_N).T = wDT
                    ' Columns 13 and 12 are stored with fixed offsets subtracted. For example, a
                    ' column-13 value of 142.5 gives x = 0.5. Column 14 is stored unchanged as H.
                    wx = Val(ss(13)) - 142
                    wy = Val(ss(12)) - 42
                    Kml_XY(Kml_N).H = Val(ss(14))
                    Kml_XY(Kml_N).y = wy
                    Kml_XY(Kml_N).x = wx
                    Kml_N += 1
                End If
            Loop
            FileClose(1)
            Kml_N -= 1
            JyusouHyouji()
        End If
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Copies the two numbers from LBW, parsed as in the elevation lookup, as "lng&lt;TAB&gt;lat".
    ''' </summary>
    Private Sub 座標コピーToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 座標コピーToolStripMenuItem.Click
        Dim lng As Double, lat As Double
        Dim yyy As String()
        yyy = Split(LBW.Text, ",")
        lng = Val(Mid(yyy(0), 3))
        lat = Val(Mid(yyy(1), 3))
        My.Computer.Clipboard.SetText(lng & vbTab & lat)
    End Sub

    ''' <summary>
    ''' Toggles the option. Turning it off also zeroes the JyX/JyY offsets and redraws, so the
    ''' overlay returns to its unshifted position.
    ''' </summary>
    Private Sub JPG_DRG_Mov_Click(sender As Object, e As EventArgs) Handles JPG_DRG_Mov.Click
        If JPG_DRG_Mov.Checked = False Then
            JPG_DRG_Mov.Checked = True
        Else
            JPG_DRG_Mov.Checked = False
            JyX = 0
            JyY = 0
            JyusouHyouji()
        End If
    End Sub
    Private Sub 地図中心移動ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 地図中心移動ToolStripMenuItem.Click
        ' Does nothing while another operation shows the wait cursor.
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        DNoJp = 0
        xPo = PimX
        yPo = PimY

        Dim bm As New Bitmap(MapSizX, MapSizY)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim bg As Image = Panel1.BackgroundImage

        On Error Resume Next
        ' Redraws the current map so that the clicked point lands at the bitmap centre. With
        ' MapSizX = 2000 and PimX = 1200, the image is drawn at x = -200, putting pixel 1200 at
        ' 1000.
        g.DrawImage(bg, CInt(MapSizX / 2 - xPo), CInt(MapSizY / 2 - yPo), bg.Width, bg.Height)
        ' The old background is disposed once copied. The new bitmap then replaces it on both
        ' Picture1 and Panel1, which share the same image.
        bg.Dispose()
        g.Dispose()
        Picture1.BackgroundImage = bm
        Panel1.BackgroundImage = bm
        Hyouji()
        ' Panel1 is re-centred in the client area, and the overlays are placed relative to Panel1
        ' so they stay at fixed window positions. Errors in this block are ignored by On Error
        ' Resume Next.
        Panel1.Left = 7 - (Picture1.Width - Me.ClientRectangle.Width - 7) / 2
        Panel1.Top = 50 - (Picture1.Height - Me.ClientRectangle.Height + 50) / 2
        PictureBox1.Left = Me.Width / 2 - 80 - Panel1.Left
        PictureBox1.Top = Me.Height - 60 - Panel1.Top
        PictureBox2.Left = Me.Width / 2 - 80 - Panel1.Left
        PictureBox2.Top = Me.Height - 60 - Panel1.Top
        Label17.Left = Me.Width - 200 - Label17.Width - Panel1.Left
        Label17.Top = Me.Height - 50 - Panel1.Top
        On Error GoTo 0
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub 電柱NoコピーToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 電柱NoコピーToolStripMenuItem.Click
        ' Joins characters 1–6 and 8–13 of LB2.Text, leaving out character 7. For example,
        ' "123456-789012" becomes "123456789012".
        My.Computer.Clipboard.SetText(Mid(LB2.Text, 1, 6) & Mid(LB2.Text, 8, 6))

    End Sub

    Private Sub P管理NoコピーToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles P管理NoコピーToolStripMenuItem.Click
        ' LB3.Tag must split into exactly two "/"-separated parts. If both are positive, the whole
        ' tag is copied. If only one is positive, that part alone is copied. If neither is,
        ' nothing is copied.
        Dim aaa = Split(LB3.Tag, "/")
        If UBound(aaa) = 1 Then
            If Val(aaa(0)) > 0 And Val(aaa(1)) > 0 Then
                My.Computer.Clipboard.SetText(LB3.Tag)
            ElseIf Val(aaa(0)) > 0 Then
                My.Computer.Clipboard.SetText(aaa(0))
            ElseIf Val(aaa(1)) > 0 Then
                My.Computer.Clipboard.SetText(aaa(1))
            End If

        End If
    End Sub
    Private Sub 総合システムルート表示_Click(sender As Object, e As EventArgs) Handles 総合システムルート表示.Click
        ' Checking this option unchecks 旧ルート表示, so the two route displays are never both switched
        ' on by this handler.
        If 総合システムルート表示.Checked = False Then
            総合システムルート表示.Checked = True
            旧ルート表示.Checked = False
        Else
            総合システムルート表示.Checked = False
        End If
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' Loads a parcel map image named by the menu item's Tag, along with its five trailer numbers.
    ''' It then refreshes the parcel shape display.
    ''' </summary>
    Private Sub 地番図読み込みToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 地番図読み込みToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim oldImage As Image = Picture9.Image
        Picture9.Image = Nothing
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Picture9.Width = 10
        Picture9.SizeMode = PictureBoxSizeMode.AutoSize
        Picture9.Refresh()
        Jx(2) = 0
        ' With CheckBox5 checked, the map index is appended to the KozW_No list. Otherwise it
        ' replaces the single entry at slot 0. CheckBox5_CheckedChanged resets this list.
        If CheckBox5.Checked Then
            KozW_No(KozWN) = 地番図読み込みToolStripMenuItem.Tag
            KozWN += 1
        Else
            KozW_No(0) = 地番図読み込みToolStripMenuItem.Tag
        End If
        Dim iii As System.Drawing.Image
        Dim wIn As Double() = New Double(4) {}
        Dim wInN As Integer
        ' NASCx selects reading from the network share or from the local copy under MyDir\teiden.
        If NASCx = True Then
            iii = CreateImage("\\10.127.252.69\map\ThibanDT\" & KozDT(地番図読み込みToolStripMenuItem.Tag).URL)
            wInN = FileLen("\\10.127.252.69\map\ThibanDT\" & KozDT(地番図読み込みToolStripMenuItem.Tag).URL)
            FileOpen(56, "\\10.127.252.69\map\ThibanDT\" & KozDT(地番図読み込みToolStripMenuItem.Tag).URL, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' The last 40 bytes of the file are read as five 8-byte Doubles. FileGet positions are
            ' 1-based, so a 10,000-byte file is read from byte 9961 to byte 10000.
            FileGet(56, wIn, wInN - (8 * 5) + 1)
            FileClose(56)
        Else
            G_Open(0, "ThibanDT/" & KozDT(地番図読み込みToolStripMenuItem.Tag).URL)
            iii = CreateImage(MyDir & "\teiden\ThibanDT\" & KozDT(地番図読み込みToolStripMenuItem.Tag).URL)
            wInN = FileLen(MyDir & "\teiden\ThibanDT\" & KozDT(地番図読み込みToolStripMenuItem.Tag).URL)
            FileOpen(56, MyDir & "\teiden\ThibanDT\" & KozDT(地番図読み込みToolStripMenuItem.Tag).URL, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileGet(56, wIn, wInN - (8 * 5) + 1)
            FileClose(56)
        End If
        Picture9.Image = iii
        Picture9.Refresh()
        ' The trailer is only trusted when its third value is 11–13. That value is the one
        ' Button28 puts in TextBox11 and passes first to the coordinate conversions.
        If wIn(2) >= 11 And wIn(2) <= 13 Then
            TextBox9.Text = wIn(0)
            TextBox10.Text = wIn(1)
            TextBox11.Text = wIn(2)
            TextBox12.Text = wIn(3)
            TextBox13.Text = wIn(4)
        End If
        Button20.Enabled = True
        Button21.Enabled = True
        Button22.Visible = False
        CheckBox3.Checked = False
        If CheckBox5.Checked Then CheckBox3.Checked = True
        地番Shape表示()
        Picture1.Refresh()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        '******公図表示**************************************************
        If 地番図取り込みToolStripMenuItem.Checked Then
            If CheckBox3.Checked = True Then
                Call 用地図位置表示()
                CheckBox5.Enabled = True
            Else
                Picture1.BackgroundImage = Nothing
                公図表示()
            End If
            ' Whether the display was turned on or off, the parcel map is redrawn at the current
            ' map position.
            Call 地番図表示(Picture1, MxE, MyN, Sizu + 7)
            Picture1.Refresh()
        End If
    End Sub

    Private Sub Form2_ImeModeChanged(sender As Object, e As EventArgs) Handles Me.ImeModeChanged

    End Sub

    Private Sub 公図共有サイトToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 公図共有サイトToolStripMenuItem.Click
        UrlOpen("https://kouzu-asylum.com/")
    End Sub

    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click
        Dim iii As Short
        Dim clipbuff As String
        Dim Dm0 As String
        ' If reading the clipboard fails, the FIN handler waits TimLoop(1000) and Resume retries
        ' the same read, repeating until it succeeds. The handler is switched off right after.
        On Error GoTo FIN
        clipbuff = My.Computer.Clipboard.GetText
        On Error GoTo 0

        Dim Wjuusyo As String() = Split(clipbuff, vbCrLf)
        ' At least five clipboard lines are needed. Line index 4 may name a .png file.
        If UBound(Wjuusyo) < 4 Then
            Exit Sub
        End If
        For I = 0 To UBound(Wjuusyo)
            ' The first four lines containing "." are normalised and placed in TextBox9,
            ' TextBox10, TextBox12 and TextBox13, in that order. Normalising replaces "ー" with "-"
            ' and converts full-width characters to narrow ones.
            If InStr(Wjuusyo(I), ".") > 0 Then
                Dm0 = Wjuusyo(I)
                Dm0 = Replace(Dm0, "ー", "-")
                Dm0 = StrConv(Dm0, vbNarrow)
                If iii = 0 Then
                    TextBox9.Text = Dm0
                Else
                    If iii = 1 Then
                        TextBox10.Text = Dm0
                    Else
                        If iii = 2 Then
                            TextBox12.Text = Dm0
                        Else
                            If iii = 3 Then
                                TextBox13.Text = Dm0
                            End If
                        End If
                    End If
                End If
                iii += 1
                If iii = 4 Then Exit For

            End If
        Next
        TextBox11.Text = 12
        If UBound(Wjuusyo) >= 4 Then
            If InStrRev(Wjuusyo(4), ".png") > 0 Then
                TextBox19.Text = Wjuusyo(4)
            End If
        End If
        Refresh()
        If Val(TextBox9.Text) <> 0 And Val(TextBox10.Text) <> 0 And Val(TextBox12.Text) <> 0 And Val(TextBox13.Text) <> 0 Then
            If Abs(Val(TextBox12.Text) - Val(TextBox9.Text)) < 1520 And Abs(Val(TextBox10.Text) - Val(TextBox13.Text)) < 1520 Then

            End If
        End If
        Button20.Enabled = True
        Dim C9 = New Integer() {0, 0}
        Dim Z9 = New Double() {0, 0}
        Dim y9 = New Double() {0, 0}
        Dim W9 = New Double() {0, 0}
        Dim Bl9 = New Double() {0, 0}

        ' Each of the two corners (TextBox10/9 and TextBox13/12) is converted with the value from
        ' TextBox11.
        W9(0) = 平面直角座標変換.λ(Val(TextBox11.Text), Val(TextBox10.Text), Val(TextBox9.Text), 1)
        Bl9(0) = 平面直角座標変換.φ(Val(TextBox11.Text), Val(TextBox10.Text), Val(TextBox9.Text), 1)
        W9(1) = 平面直角座標変換.λ(Val(TextBox11.Text), Val(TextBox13.Text), Val(TextBox12.Text), 1)
        Bl9(1) = 平面直角座標変換.φ(Val(TextBox11.Text), Val(TextBox13.Text), Val(TextBox12.Text), 1)

        ' The two other corners are converted back by pairing the second corner's W9 with the
        ' first's Bl9, and the reverse.
        Z9(0) = 平面直角座標変換.X座標(12, W9(1), Bl9(0), 1)
        y9(0) = 平面直角座標変換.Y座標(12, W9(1), Bl9(0), 1)
        Z9(1) = 平面直角座標変換.X座標(12, W9(0), Bl9(1), 1)
        y9(1) = 平面直角座標変換.Y座標(12, W9(0), Bl9(1), 1)
        ' Tag must be computed before TextBox12 and TextBox9 are overwritten below. With TextBox12
        ' = 100, y9(0) = 90, TextBox9 = 50 and y9(1) = 60, Tag is -10, and the boxes become 110
        ' and 40.
        Button28.Tag = ((Val(TextBox12.Text) - y9(0)) - (Val(TextBox9.Text) - y9(1))) / -2
        TextBox12.Text = Val(TextBox12.Text) * 2 - y9(0)
        TextBox9.Text = Val(TextBox9.Text) * 2 - y9(1)

        ' Scales Tag by 6301/800 and rounds. For example, a Tag of 40 gives 315.
        Dx.Text = CInt(Button28.Tag / 800 * 6301)

        My.Computer.Clipboard.Clear()
        ' Clears the clipboard and runs Button14's handler directly with the adjusted values.
        Call Button14_Click(Button14, New System.EventArgs())
        Exit Sub
FIN:
        TimLoop(1000)
        Resume

    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        CheckBox4.Refresh()
        ' Resets Jx(2) and clears the background. It then redraws through whichever drawing
        ' routine CheckBox6 selects.
        Jx(2) = 0
        Picture1.BackgroundImage = Nothing
        Call 用地図位置表示()
        If CheckBox6.Checked Then
            Call 用地図表示0(Jx, Jy)
        Else
            Call 用地図表示(Jx, Jy)
        End If
    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged
        ' Unchecking empties the parcel map list started at 地番図読み込み. -1 in slot 0 marks no entry.
        If CheckBox5.Checked = False And KozWN > 0 Then
            KozWN = 0
            KozW_No(0) = -1
        End If
    End Sub

    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        ' Same redraw as CheckBox4, but it keeps the current background and does not recompute the
        ' position.
        CheckBox6.Refresh()
        Jx(2) = 0
        If CheckBox6.Checked Then
            Call 用地図表示0(Jx, Jy)
        Else
            Call 用地図表示(Jx, Jy)
        End If
    End Sub

    Private Sub 中間レイアToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 中間レイアToolStripMenuItem.Click
        ' Copies the current map background image to the clipboard, clearing the clipboard first.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetImage(Picture1.BackgroundImage)
    End Sub
End Class
