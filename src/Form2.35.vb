Option Strict Off
Option Explicit On

Partial Friend Class Form2

    ''' <summary>
    ''' ハザードマップ (Haza_1..8) and 地質マップ (Haza_10): one layer at a time. Clicking the shown
    ''' layer turns it off; another replaces it. ハザードMap draws the layer over the map from its
    ''' tile cache (MyDir\Haza{n}Z..X..Y..), fetching missing tiles from Haza_URL; G_GIS redraws it
    ''' with the map.
    ''' </summary>
    Public Sub Haza_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Haza.Click
        Dim Index As Short = Haza.GetIndex(eventSender)
        If Haza_Cx > 0 Then Haza(Haza_Cx).Checked = False
        Picture1.BackgroundImage = Nothing
        If Haza_Cx = Index Then
            Haza_Cx = 0
            Picture1.Refresh()
        Else
            Haza_Cx = Index
            Haza(Index).Checked = True
            ' The code holds the tile address of layer 1 only (Google.8.vb:69); the other layers
            ' are drawn from their caches.
            If Index = 1 Then Haza_URL = "http://disaportal.gsi.go.jp/data/raster/01_flood_l2_shinsuishin_rank/" Else Haza_URL = ""
            Google.ハザードMap(Picture1, MxE, MyN, Sizu + 7)
        End If
    End Sub

    ''' <summary>
    ''' ドローン飛行規制図 (enabled for the tile maps): the DID areas and the airport zones over the map
    ''' (readDroneMap2); the tile redraws draw it again while checked.
    ''' </summary>
    Public Sub DroMap_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DroMap.Click
        DroMap.Checked = Not DroMap.Checked
        If DroMap.Checked Then
            Drone.readDroneMap2(Picture1, MxE, MyN, Sizu + 7)
        Else
            Picture1.BackgroundImage = Nothing
        End If
        Picture1.Refresh()
    End Sub

    ''' <summary>
    ''' 法務局地番図投影: shows the Frame16 panel「地番図投影」. The first time, the list of the parcel
    ''' sheets on the server (Koz.dat, 128-byte records, as 地番図削除 reads it) is loaded, and
    ''' their outlines are drawn (用地図位置表示, while サーバーデータ表示 is checked).
    ''' </summary>
    Public Sub 地番図取り込みToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 地番図取り込みToolStripMenuItem.Click
        Const KozF As String = "\\fileserver.example\share\llsmap\360\Koz.dat"
        地番図取り込みToolStripMenuItem.Checked = Not 地番図取り込みToolStripMenuItem.Checked
        Frame16.Visible = 地番図取り込みToolStripMenuItem.Checked
        フレーム()
        If 地番図取り込みToolStripMenuItem.Checked Then
            If KozN = 0 And System.IO.File.Exists(KozF) Then
                FileOpen(56, KozF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                KozN = FileLen(KozF) \ 128
                If KozN > 0 Then
                    ReDim KozDT(0 To KozN - 1)
                    FileGet(56, KozDT)
                End If
                FileClose(56)
            End If
            用地図位置表示()
        Else
            Picture1.BackgroundImage = Nothing
            Picture1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' 貼付: the parcel sheet copied from the PDF (Label51) goes into Picture9 as Button14 puts an
    ''' image file there.
    ''' </summary>
    Public Sub Button19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button19.Click
        Dim W As Single
        Dim myImage As Image = My.Computer.Clipboard.GetImage()
        If myImage Is Nothing Then Exit Sub
        Jx(2) = 0
        TextBox19.Text = ""
        If myImage.Width > myImage.Height Then
            W = myImage.Width / 2000
        Else
            W = myImage.Height / 1000
        End If
        Picture9.Width = myImage.Width / W
        Picture9.Height = myImage.Height / W
        Picture9.SizeMode = PictureBoxSizeMode.StretchImage
        Dim oldImage As Image = Picture9.Image
        Picture9.Image = myImage
        If oldImage IsNot Nothing Then oldImage.Dispose()
        If Pi9_V.Checked Then Picture9.Refresh()
        KozW_No(0) = -1
        CheckBox3.Checked = False
        Pi9_V.Checked = True
        地番入力確認()
    End Sub

    ''' <summary>
    ''' Jump: centres the map on the sheet whose corners are entered (TextBox9..13, as 表示 takes
    ''' them), at the parcel-map zoom (Z17), and projects the sheet there.
    ''' </summary>
    Public Sub Button20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button20.Click
        Dim X1, Y1 As Double
        If Jx(2) <= 0 Then
            X1 = 平面直角座標変換.λ(Val(TextBox11.Text), (Val(TextBox10.Text) + Val(TextBox13.Text)) / 2 + Val(TBx.Text), (Val(TextBox9.Text) + Val(TextBox12.Text)) / 2 + Val(TBy.Text), 1)
            Y1 = 平面直角座標変換.φ(Val(TextBox11.Text), (Val(TextBox10.Text) + Val(TextBox13.Text)) / 2 + Val(TBx.Text), (Val(TextBox9.Text) + Val(TextBox12.Text)) / 2 + Val(TBy.Text), 1)
            JyX = 平面直角座標変換.日本測地変換X(Y1, X1)
            JyY = 平面直角座標変換.日本測地変換Y(Y1, X1)
        Else
            JyX = (Jx(0) + Jx(1)) / 2
            JyY = (Jy(0) + Jy(1)) / 2
        End If
        If Option1(10).Enabled Then Option1(10).Checked = True
        Picture1.Refresh()
        DNoJp = 2
        Command1_Click(Command1, New System.EventArgs())
        DNoJp = 0
        Button21_Click(Button21, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' 読込: opens a sheet saved by 保存 (Button22): a .pndt (PNG and the five corner values of
    ''' TextBox9..13) or a .pnd3 (PNG and the corners Jx(0..2), Jy(0..2) of a tilted sheet).
    ''' </summary>
    Public Sub Button23_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button23.Click
        Dim f As New OpenFileDialog
        Dim DT(0 To 4) As Double
        Dim fLen As Integer, I As Short
        f.Filter = "法務局ファイル (*.PNDt)|*.pndt|その他画像ファイル (*.PND3)|*.pnd3"
        If f.ShowDialog() <> DialogResult.OK Then Exit Sub
        P9_FN = f.FileName
        Picture9.SizeMode = PictureBoxSizeMode.AutoSize
        Dim oldImage As Image = Picture9.Image
        Picture9.Image = CreateImage(f.FileName)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        fLen = FileLen(f.FileName)
        FileOpen(56, f.FileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        If InStrRev(LCase(f.FileName), ".pnd3") > 0 Then
            ' Six Doubles at the end: Jx(0..2) then Jy(0..2).
            FileGet(56, Jx, fLen - 47, False)
            FileGet(56, Jy, , False)
            For I = 0 To 2
                JDx(I) = Jx(I) : JDy(I) = Jy(I)
            Next
            CheckBox7.Checked = True
        Else
            ' Five Doubles at the end: TextBox9..13.
            FileGet(56, DT, fLen - 39, False)
            Jx(2) = 0 : JDx(2) = 0
            TextBox9.Text = DT(0)
            TextBox10.Text = DT(1)
            TextBox11.Text = DT(2)
            TextBox12.Text = DT(3)
            TextBox13.Text = DT(4)
            CheckBox7.Checked = False
        End If
        FileClose(56)
        KozW_No(0) = -1
        CheckBox3.Checked = False
        Pi9_V.Checked = True
        Button20.Enabled = True
        Button21.Enabled = True
    End Sub

    ''' <summary>表示色: the colour the sheets and their outlines are drawn in; redraws them.</summary>
    Public Sub Button24_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button24.Click
        Dim cd As New ColorDialog
        cd.Color = Button24.BackColor
        If cd.ShowDialog() <> DialogResult.OK Then Exit Sub
        Button24.BackColor = cd.Color
        Picture1.BackgroundImage = Nothing
        用地図位置表示()
        公図表示()
    End Sub

End Class
