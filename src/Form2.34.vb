Option Strict Off
Option Explicit On

Partial Friend Class Form2

    '--------------------------------------------------------------------------------------------
    ' 座標位置補正データ
    '--------------------------------------------------------------------------------------------

    ''' <summary>Draws the map with or without the pole-position corrections (JyusouHyouji loads
    ''' DNoZure.dat while ZTn = 0).</summary>
    Private Sub 座標位置補正データToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 座標位置補正データToolStripMenuItem.Click
        座標位置補正データToolStripMenuItem.Checked = Not 座標位置補正データToolStripMenuItem.Checked
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>電柱Noルートをグレーで表示: the uncorrected route in grey; at most one of the two
    ''' route layers is on, as in 総合システムルート表示_Click.</summary>
    Private Sub 旧ルート表示_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 旧ルート表示.Click
        If 旧ルート表示.Checked = False Then
            旧ルート表示.Checked = True
            総合システムルート表示.Checked = False
        Else
            旧ルート表示.Checked = False
        End If
        JyusouHyouji()
    End Sub

    ''' <summary>座標補正データ保存: writes DNoZure.dat as AEnd_Click does on exit.</summary>
    Private Sub 座標保存_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 座標保存.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        座標補正.ZureSave()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        座標保存.Enabled = False
    End Sub

    '--------------------------------------------------------------------------------------------
    ' 不平衡荷重柱検索
    '--------------------------------------------------------------------------------------------

    ''' <summary>管理対象CP強調: PPr draws the managed concrete poles enlarged in light red.</summary>
    Private Sub 管理対象CP強調ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 管理対象CP強調ToolStripMenuItem.Click
        管理対象CP強調ToolStripMenuItem.Checked = Not 管理対象CP強調ToolStripMenuItem.Checked
        Picture1.Image = Nothing
        JyusouHyouji()
        ' The redraw wipes the shaded circles; KajyuCx draws them again while the search is on.
        KajyuCx()
    End Sub

    ''' <summary>リスト出力: the poles KajyuCx flagged (level FH_kaju Mod 16 &gt; 0) to the clipboard,
    ''' in the support columns of the area-detail copy (Command12_Click).</summary>
    Private Sub リスト出力ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles リスト出力ToolStripMenuItem.Click
        Dim n, k As Integer
        Dim Z, Zy As Single
        Dim s As String
        s = "電柱No" & vbTab & "本支" & vbTab & "材質長さ" & vbTab & "所有" & vbTab & "メーカー" & vbTab & "製造年" & vbTab & "建柱年" & vbTab & "世界座標東経(E)" & vbTab & "世界座標北緯(N)" & vbTab & "不平衡荷重レベル" & vbTab & "弓支線長さ"
        If FH_kaju IsNot Nothing Then
            For n = 0 To Math.Min(WCP_ShN, UBound(FH_kaju))
                If FH_kaju(n) Mod 16 > 0 Then
                    k = WCP_Sh(1, n)
                    Z = Zdx(Zy, WCP_Sh(0, n))
                    s = s & vbCrLf & DentyuNo(WCPxy(2 * k) + 142#, WCPxy(1 + 2 * k) + 42#) & vbTab & WCP_Exc(k) & vbTab & WCPxy(2 * k) + Z + 142# + D_Gps(0) & vbTab & WCPxy(1 + 2 * k) + Zy + 42# + D_Gps(1) & vbTab & FH_kaju(n) Mod 16 & vbTab
                    Select Case FH_kaju(n) \ 16
                        Case 1 : s = s & "1.5"
                        Case 2 : s = s & "1.8"
                        Case 3 : s = s & "2.0"
                        Case 4 : s = s & "2.5"
                        Case 0 : s = s & "-"
                        Case Else : s = s & ">3.0"
                    End Select
                End If
            Next
        End If
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(s)
    End Sub

    '--------------------------------------------------------------------------------------------
    ' 指定範囲設備数検索 and the range of 遊休低圧登録 / 停電設定
    '--------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Frame8: 0 指定 starts the range (MouseDown takes the vertices into KisuuXY until Combo1's
    ''' count), 1 検索 collects what lies inside it, 2 クリア clears it. Inside points are kept as
    ''' they are drawn: map coordinates with the 142/42 offsets and the correction added, as
    ''' Command12/Command13 and the KisuuPoint marks read them.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        Dim Index As Short = Command8.GetIndex(eventSender)
        Dim i, j, k, m, r As Integer
        Dim Z, Zy As Single
        Dim Hp, Lp As Integer
        Dim a() As String

        If Index = 0 Then
            KisuuST = True
            KisuuLinN = 0
            For i = 0 To 9
                Line3(i).Visible = False
            Next
            Picture1.Cursor = System.Windows.Forms.Cursors.Cross
            Picture1.Refresh()
            Exit Sub
        End If

        If Index = 2 Then
            ' The red marks of KisuuPoint go with a redraw.
            k = KisuuMax
            KisuuST = False
            KisuuLinN = 0
            KisuuMax = 0
            FukaKenN = -1
            WCP_SNoN = -1
            XYZ_SNoN = -1
            For i = 0 To 4
                Label9(i).Text = "0"
            Next
            DGV2.RowCount = 0
            DGV3.RowCount = 0
            Command8(1).Enabled = False
            Command8(2).Enabled = False
            Command9.Enabled = False
            Frame8.Height = 50
            For i = 0 To 9
                Line3(i).Visible = False
            Next
            Picture1.Cursor = System.Windows.Forms.Cursors.Default
            If k > 0 Then
                Picture1.Image = Nothing
                JyusouHyouji()
            Else
                Picture1.Refresh()
            End If
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Bounding box of the range; row 0 is read for high-voltage and row 1 for low-voltage
        ' spans.
        ReDim XYmin(1, 1), XYMax(1, 1)
        For j = 0 To 1
            XYmin(0, j) = KisuuXY(j, 0) : XYMax(0, j) = KisuuXY(j, 0)
            For i = 1 To KisuuLinN
                If KisuuXY(j, i) < XYmin(0, j) Then XYmin(0, j) = KisuuXY(j, i)
                If KisuuXY(j, i) > XYMax(0, j) Then XYMax(0, j) = KisuuXY(j, i)
            Next
            XYmin(1, j) = XYmin(0, j) : XYMax(1, j) = XYMax(0, j)
        Next
        KisuuMax = 0
        ReDim KisuuPoint(1, 0)
        DGV2.RowCount = 0
        DGV3.RowCount = 0
        DGV2.Columns(1).HeaderText = "電流"
        DGV2.Columns(2).HeaderText = "戸数"

        ' Poles at the ends of the shown spans: high voltage first, then low voltage.
        For i = 0 To HiWN
            For m = 0 To 1
                k = HiWnP(2, i)
                Z = Zdx(Zy, Math.Abs(HiWnP(m, i)))
                If 範囲点追加(Dnxy(2 * m + 4 * k) + Z + 142#, Dnxy(1 + 2 * m + 4 * k) + Zy + 42#) Then Hp = Hp + 1
                If 範囲内(Dnxy(2 * m + 4 * k) + Z + 142#, Dnxy(1 + 2 * m + 4 * k) + Zy + 42#) Then 範囲表加算(DGV2, FedNo(k), 0, 0)
            Next
        Next
        For i = 0 To LoWN
            For m = 0 To 1
                k = LoWnP(2, i)
                Z = Zdx(Zy, LoWnP(m, i))
                If 範囲点追加(Loxy(2 * m + 4 * k) + Z + 142#, Loxy(1 + 2 * m + 4 * k) + Zy + 42#) Then Lp = Lp + 1
            Next
        Next

        ' Loads, in FukaPR's order (FakDTNo must rise with X for its search marks).
        FukaKenN = -1
        For i = 0 To FukaHyN
            j = FukaHN(1, i)
            Z = Zdx(Zy, FukaHN(0, i))
            If 範囲内(FkDnxy(2 * j) + Z + 142#, FkDnxy(1 + 2 * j) + Zy + 42#) Then
                FukaKenN = FukaKenN + 1
                ReDim Preserve FakDTNo(FukaKenN)
                FakDTNo(FukaKenN) = j
                範囲表加算(DGV2, FkFedNo(j) Mod 1000000, FkLYou(j), Math.Abs(FkKosuu(1 + 2 * j)))
            End If
        Next

        ' Supports: WCP_SNo(0, ·) the correction slot and (1, ·) the pole, as WCP_Sh. DGV3 counts
        ' them by material: main poles by owner, stay poles under 支柱.
        WCP_SNoN = -1
        For i = 0 To WCP_ShN
            k = WCP_Sh(1, i)
            Z = Zdx(Zy, WCP_Sh(0, i))
            If 範囲内(WCPxy(2 * k) + Z + 142#, WCPxy(1 + 2 * k) + Zy + 42#) Then
                範囲点追加(WCPxy(2 * k) + Z + 142#, WCPxy(1 + 2 * k) + Zy + 42#)
                WCP_SNoN = WCP_SNoN + 1
                ReDim Preserve WCP_SNo(1, WCP_SNoN)
                WCP_SNo(0, WCP_SNoN) = WCP_Sh(0, i)
                WCP_SNo(1, WCP_SNoN) = k
                a = Split(WCP_Exc(k), vbTab)
                For r = 0 To DGV3.RowCount - 1
                    If CStr(DGV3(0, r).Value) = Split(a(1), "-")(0) Then Exit For
                Next
                If r = DGV3.RowCount Then
                    DGV3.RowCount = r + 1
                    DGV3(0, r).Value = Split(a(1), "-")(0)
                    For j = 1 To 4
                        DGV3(j, r).Value = 0
                    Next
                End If
                If a(0) = "支" Then
                    j = 4
                ElseIf a(2) = "配電" Then
                    j = 1
                ElseIf a(2) = "NTT" Then
                    j = 2
                Else
                    j = 3
                End If
                DGV3(j, r).Value = DGV3(j, r).Value + 1
            End If
        Next

        ' In the count mode the correction slots inside the range move together when one of them
        ' is Shift-dragged (Picture1_MouseUp).
        XYZ_SNoN = -1
        If Val(Frame8.Tag) = 0 And 座標位置補正データToolStripMenuItem.Checked Then
            For i = 1 To 座標補正.ZTn
                If 範囲内(座標補正.XY(2 * i) + 座標補正.XYZ(2 * i) / 800000 + 142, 座標補正.XY(1 + 2 * i) + 座標補正.XYZ(1 + 2 * i) / 1200000 + 42) Then
                    XYZ_SNoN = XYZ_SNoN + 1
                    ReDim Preserve XYZ_SNo(XYZ_SNoN)
                    XYZ_SNo(XYZ_SNoN) = i
                End If
            Next
        End If

        Label9(0).Text = CStr(KisuuMax)
        Label9(1).Text = CStr(Hp)
        Label9(2).Text = CStr(Lp)
        Command9.Enabled = True
        Command8(2).Enabled = True
        Frame8.Height = 102
        If Val(Frame8.Tag) = 0 Then
            ' The feeder change of the count mode; Kisuu_Click hides these for the other modes.
            Command13(0).Visible = False
            Command13(1).Visible = False
            Command13(3).Visible = False
            Command13(2).Visible = True
            Text7.Visible = True
            Command6(1).Visible = True
            Label13.Text = "面積 " & Format(範囲面積(), "#,##0") & "㎡"
            Label13.Visible = True
        End If
        Picture1.Image = Nothing
        JyusouHyouji()
        Line3_Vew()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>True when (X, Y) lies inside the range polygon KisuuXY(·, 0..KisuuLinN) (even-odd
    ''' rule: a ray to the right crosses its edges an odd number of times).</summary>
    Function 範囲内(ByVal X As Double, ByVal Y As Double) As Boolean
        Dim i, j As Integer
        j = KisuuLinN
        For i = 0 To KisuuLinN
            If (KisuuXY(1, i) > Y) <> (KisuuXY(1, j) > Y) Then
                If X < (KisuuXY(0, j) - KisuuXY(0, i)) * (Y - KisuuXY(1, i)) / (KisuuXY(1, j) - KisuuXY(1, i)) + KisuuXY(0, i) Then 範囲内 = Not 範囲内
            End If
            j = i
        Next
    End Function

    ''' <summary>Adds a point inside the range to KisuuPoint once; True when it was added.</summary>
    Private Function 範囲点追加(ByVal X As Double, ByVal Y As Double) As Boolean
        Dim n As Integer
        If Not 範囲内(X, Y) Then Return False
        For n = 0 To KisuuMax - 1
            If KisuuPoint(0, n) = X And KisuuPoint(1, n) = Y Then Return False
        Next
        ReDim Preserve KisuuPoint(1, KisuuMax)
        KisuuPoint(0, KisuuMax) = X
        KisuuPoint(1, KisuuMax) = Y
        KisuuMax = KisuuMax + 1
        Return True
    End Function

    ''' <summary>The correction the drawing adds to a raw point X, Y (ZuXYZn while
    ''' 座標位置補正データ is on and MapSiz &gt;= 6; otherwise none); Zy gets the Y part.</summary>
    Function 補正値(ByVal X As Single, ByVal Y As Single, ByRef Zy As Single) As Single
        Dim Zn As Integer
        Zy = 0
        If 座標位置補正データToolStripMenuItem.Checked And MapSiz >= 6 Then 補正値 = 座標補正.ZuXYZn(X, Y, Zy, Zn)
    End Function

    ''' <summary>Adds current and households to the feeder's row of DGV2 (ﾌｨｰﾀﾞNo., 電流, 戸数).</summary>
    Private Sub 範囲表加算(ByVal G As DataGridView, ByVal Fed As Integer, ByVal A As Integer, ByVal Ko As Integer)
        Dim r As Integer
        For r = 0 To G.RowCount - 1
            If G(0, r).Value = Fed Then Exit For
        Next
        If r = G.RowCount Then
            G.RowCount = r + 1
            G(0, r).Value = Fed : G(1, r).Value = 0 : G(2, r).Value = 0
        End If
        G(1, r).Value = G(1, r).Value + A
        G(2, r).Value = G(2, r).Value + Ko
    End Sub

    ''' <summary>Area of the range in m², with Deg_Z's scale: 10000000/90 m a degree, X shrunk by
    ''' the cosine of the latitude.</summary>
    Function 範囲面積() As Double
        Dim i, j As Integer
        Dim s As Double
        j = KisuuLinN
        For i = 0 To KisuuLinN
            s = s + (KisuuXY(0, j) - KisuuXY(0, i)) * (KisuuXY(1, j) + KisuuXY(1, i))
            j = i
        Next
        Return Math.Abs(s) / 2 * (10000000 / 90) ^ 2 * Math.Cos(KisuuXY(1, 0) * Math.PI / 180)
    End Function

    '--------------------------------------------------------------------------------------------
    ' 共同接地抵抗検索
    '--------------------------------------------------------------------------------------------

    ''' <summary>選択画像copy: the map as ECopy_Click composes it, with the earthing circles as
    ''' Shape1_Vew draws them, cut to the 1 km circle Shape1(2), to the clipboard.</summary>
    Private Sub Command18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command18.Click
        Dim i As Short
        Dim R As New Rectangle(Shape1(2).Left, Shape1(2).Top, Shape1(2).Width, Shape1(2).Height)
        R.Intersect(New Rectangle(0, 0, MapSizX, MapSizY))
        If R.Width <= 0 Or R.Height <= 0 Then Exit Sub
        Dim B As New Bitmap(CInt(MapSizX), CInt(MapSizY))
        Dim G As Graphics = Graphics.FromImage(B)
        If Check1.Checked = False And Panel1.BackgroundImage IsNot Nothing Then
            G.DrawImage(Panel1.BackgroundImage, New Rectangle(New Point(0, 0), Panel1.Size))
        End If
        If Picture1.BackgroundImage IsNot Nothing Then G.DrawImage(Picture1.BackgroundImage, New Rectangle(New Point(0, 0), Panel1.Size))
        If Picture1.Image IsNot Nothing Then G.DrawImage(Picture1.Image, New Rectangle(0, 0, MapSizX, MapSizY))
        Dim Cl() As Color = {Color.Pink, Color.Blue, Color.Red, Color.Red}
        For i = 0 To 3
            If i = 3 Then G.FillEllipse(New SolidBrush(Shape1_3_FillColor), Shape1(i).Left, Shape1(i).Top, Shape1(i).Width, Shape1(i).Height)
            G.DrawEllipse(New Pen(Cl(i), 1), Shape1(i).Left, Shape1(i).Top, Shape1(i).Width, Shape1(i).Height)
        Next
        G.Dispose()
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetImage(B.Clone(R, B.PixelFormat))
        B.Dispose()
    End Sub

End Class
