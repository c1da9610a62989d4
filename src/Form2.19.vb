' Finds and marks poles whose attached lines pull unevenly, and handles the trunk-line and
' pole-number search, right-click menus on the map and several menu toggles for the same form.
' KajyuCx sorts every wire, temporary line and support line that ends at a pole into one of 32
' direction buckets. It sums one vector per occupied bucket and lets the supports cancel as much
' of that sum as they can. It then draws a translucent circle on Picture1 where a large imbalance
' remains. The search handlers chain together: TextBox15 and TextBox16 parse pasted or typed input
' and call Button25_Click_1, which centres the map through Command1_Click.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when all four menu switches are on and MapSiz is at least 10, and writes one
    ''' FH_kaju entry per WCP_Sh pole. Ha holds per-bucket line codes and is reset for each pole. Fh
    ''' holds per-bucket weights for ordering the supports.
    ''' </summary>
    Public Sub KajyuCx() '不平衡荷重柱
        If 不平衡荷重柱検索ToolStripMenuItem.Checked = False Or Hih.Checked = False Or HiLo.Checked = False Or 支持物ToolStripMenuItem.Checked = False Or MapSiz < 10 Then Exit Sub
        Dim g As Graphics = AutoGraphics(Picture1)
        Dim i, k, n As Long
        Dim Ha(31) As Byte
        Dim Kk, Kb As Byte
        Dim D As Long
        Dim Ii(1), Jj(1) As Short
        Dim P(1), Q(1) As Single
        Dim m As Short
        Dim Th As Single
        Dim Fh(31) As Single, Fb() As Single, Fw As Single
        Dim T_Suii, T_Buti, D_T_Sa As 複素数.Complex
        ReDim FH_kaju(WCP_ShN)
        Dim P_brush As SolidBrush
        Dim Kjc As String
        Dim Kjb As String, FGa As Boolean
        For n = 0 To WCP_ShN
            ' D is the point id that line endpoints are matched against; its absolute value is
            ' used because the stored ids can be signed.
            D = Math.Abs(WCP_Sh(0, n))
            For i = 0 To 31
                Ha(i) = 0
                Fh(i) = 0
            Next

            k = WCP_Sh(1, n)
            Kk = 0
            Kjb = DentyuNo(WCPxy(2 * k) + 142, WCPxy(2 * k + 1) + 42)
            '低圧線から
            For i = 0 To LoWN
                If Math.Abs(LoWnP(0, i)) = D Or Math.Abs(LoWnP(1, i)) = D Then
                    k = LoWnP(2, i)
                    For m = 0 To 1
                        ' Both endpoints get a small offset from XYZ, scaled differently for
                        ' longitude and latitude, before conversion to picture pixels.
                        P(m) = XYZ(LoWnP(m, i) * 2) / 800000
                        Q(m) = XYZ(LoWnP(m, i) * 2 + 1) / 1200000 '緯度方向
                    Next
                    Ii(0) = (Loxy(4 * k) + P(0) + 142 - Xmin) / Xpc
                    ' Screen Y is flipped (YMax minus the map Y) so that north is up; angles below
                    ' are therefore measured in screen orientation.
                    Jj(0) = (YMax - Loxy(1 + 4 * k) - Q(0) - 42) / Ypc
                    Ii(1) = (Loxy(2 + 4 * k) + P(1) + 142 - Xmin) / Xpc
                    Jj(1) = (YMax - Loxy(3 + 4 * k) - Q(1) - 42) / Ypc
                    ' The 1E-20 term keeps a vertical line from dividing by zero. Subtracting a
                    ' Boolean times 180 adds 180 when the line runs leftwards, because True is -1,
                    ' so Th covers the full circle.
                    Th = Math.Atan(CDbl(Jj(0) - Jj(1)) / (Ii(1) - Ii(0) + 0.00000000000000000001)) * 180 / 3.14159265358979 - (Ii(1) - Ii(0) < 0) * 180
                    If LoSiz(k) < 5 Then
                        m = 0
                    Else
                        m = 1
                    End If
                    ' A line that starts at the pole points along Th. One that ends there points
                    ' the other way, so it goes to the opposite bucket, 16 of 32 slots away.
                    If Math.Abs(LoWnP(0, i)) = D Then
                        ' Low-voltage wires add to the bucket, 0 for small sizes and 1 otherwise,
                        ' so several wires in one direction accumulate.
                        Ha(H32(Th)) = Ha(H32(Th)) + m
                    Else
                        Ha((H32(Th) + 16) Mod 32) = Ha((H32(Th) + 16) Mod 32) + m
                    End If
                End If
            Next
            '高圧線から
            For i = 0 To HiWN
                If Math.Abs(HiWnP(0, i)) = D Or Math.Abs(HiWnP(1, i)) = D Then
                    k = HiWnP(2, i)
                    For m = 0 To 1
                        P(m) = XYZ(HiWnP(m, i) * 2) / 800000
                        Q(m) = XYZ(HiWnP(m, i) * 2 + 1) / 1200000 '緯度方向
                    Next
                    Ii(0) = (Dnxy(4 * k) + P(0) + 142 - Xmin) / Xpc
                    Jj(0) = (YMax - Dnxy(1 + 4 * k) - Q(0) - 42) / Ypc
                    Ii(1) = (Dnxy(2 + 4 * k) + P(1) + 142 - Xmin) / Xpc
                    Jj(1) = (YMax - Dnxy(3 + 4 * k) - Q(1) - 42) / Ypc
                    Th = Math.Atan(CDbl(Jj(0) - Jj(1)) / (Ii(1) - Ii(0) + 0.00000000000000000001)) * 180 / 3.14159265358979 - (Ii(1) - Ii(0) < 0) * 180
                    Th = H32(Th)
                    ' High-voltage wires overwrite the bucket with a class code: 0 when Housiki
                    ' bit 32 is set or Keikan is 0, then 1, 2 or 3 by Keikan and siz. Later, Ha
                    ' mod 10 recovers this code for the marker colour.
                    If (Housiki(k) And 32) > 0 Or Keikan(k) = 0 Then
                        m = 0 '架空無し 
                    ElseIf Keikan(k) < 15 Then
                        m = 1 '架空 リード
                    ElseIf siz(k) < 60 Then
                        m = 2 '架空 ECS
                    Else
                        m = 3 '架空 ケーブル
                    End If
                    If Math.Abs(HiWnP(0, i)) = Math.Abs(D) Then
                        Ha(Th) = m
                    Else
                        Ha((Th + 16) Mod 32) = m
                    End If
                End If
            Next
            Kjb = Kjb
            T_Suii.R = 0
            T_Suii.I = 0

            Kjc = ""
            k = -2
            ' Sums one Ragi vector per occupied bucket, skipping a bucket right after one already
            ' counted. k starts at -2 so bucket 0 can count. For example, occupied buckets 3, 4
            ' and 9 contribute 3 and 9 only.
            For i = 0 To 31
                If Ha(i) > 0 And i - k > 1 Then
                    T_Suii = iSum(T_Suii, Ragi(i * 3.14159265358979 / 16))
                    k = i
                    Kjc = Kjc & i & ","
                End If
            Next
            Dim D_Onaji As 複素数.Complex
            ' D_Onaji keeps the pull of the wires alone; the test for drawing a marker and the
            ' support weights both use it rather than the later total.
            D_Onaji = T_Suii
            For i = 0 To K_Sis_ShN '仮設線
                If Math.Abs(K_Sis_Sh(0, i)) = Math.Abs(D) Or Math.Abs(K_Sis_Sh(1, i)) = Math.Abs(D) Then
                    k = K_Sis_Sh(2, i)
                    For m = 0 To 1
                        P(m) = XYZ(K_Sis_Sh(m, i) * 2) / 800000
                        Q(m) = XYZ(K_Sis_Sh(m, i) * 2 + 1) / 1200000 '緯度方向
                    Next
                    Ii(0) = (K_SisenXY(4 * k) + P(0) + 142 - Xmin) / Xpc
                    Jj(0) = (YMax - K_SisenXY(1 + 4 * k) - Q(0) - 42) / Ypc
                    Ii(1) = (K_SisenXY(2 + 4 * k) + P(1) + 142 - Xmin) / Xpc
                    Jj(1) = (YMax - K_SisenXY(3 + 4 * k) - Q(1) - 42) / Ypc
                    Th = Math.Atan(CDbl(Jj(0) - Jj(1)) / (Ii(1) - Ii(0) + 0.00000000000000000001)) * 180 / 3.14159265358979 - (Ii(1) - Ii(0) < 0) * 180
                    k = H32(Th)
                    If K_Sis_Sh(0, i) = Math.Abs(D) Then
                        ' Temporary lines add 21 per line, saturating at 255 because Ha is a Byte.
                        ' Their values stay above 9, so they take part in the support cancellation
                        ' below.
                        If Ha(k) < 235 Then
                            Ha(k) = Ha(k) + 21
                        Else
                            Ha(k) = 255
                        End If
                    Else
                        k = (k + 16) Mod 32
                        If Ha(k) < 235 Then
                            Ha(k) = Ha(k) + 21
                        Else
                            Ha(k) = 255
                        End If
                    End If

                    ' Kk counts temporary and support lines, capped at 254 so the Byte cannot
                    ' overflow. It is only non-zero when the cancellation step has something to
                    ' work with.
                    If Kk < 254 Then Kk = Kk + 1 '線の数
                    Kjc = Kjc & k & ";"
                End If
            Next
            ' The wire sum is recomputed from scratch so that directions added by temporary lines
            ' now count, with the same adjacent-bucket skipping.
            T_Suii.R = 0
            T_Suii.I = 0
            k = -2
            For i = 0 To 31
                If Ha(i) > 0 And i - k > 1 Then
                    T_Suii = iSum(T_Suii, Ragi(i * 3.14159265358979 / 16))
                    k = i
                    Kjc = Kjc & i & ","
                End If
            Next

            For i = 0 To Sis_ShN
                If Sis_Sh(0, i) = Math.Abs(D) Then
                    k = Sis_Sh(1, i)
                    ' SisenT packs a group in its value divided by 32 and a bucket in its
                    ' remainder mod 32. Group 2 has its direction reversed; group 1 writes 10 to
                    ' the bucket and every other group writes 20.
                    If SisenT(Sis_Sh(1, i)) \ 32 = 2 Then
                        Kb = (SisenT(k) Mod 32 + 16) Mod 32
                    Else
                        Kb = SisenT(k) Mod 32
                    End If
                    Kjc = Kjc & Kb & ";"
                    If SisenT(Sis_Sh(1, i)) \ 32 = 1 Then
                        Ha(Kb) = 10
                    Else
                        Ha(Kb) = 20
                    End If

                    If Kk < 254 Then Kk = Kk + 1 '線の数
                    ' Groups 3 and up preset FH_kaju for this pole to (group - 2) * 16, e.g. group
                    ' 4 gives 32. The marker step later adds to it.
                    If SisenT(Sis_Sh(1, i)) \ 32 >= 3 Then FH_kaju(n) = (SisenT(Sis_Sh(1, i)) \ 32 - 2) * 16 '2群
                End If
            Next
            If Strings.Right(Kjb, 3) = "185" Then
                Kjb = Kjb
            End If
            If Kk Then
                ' Fb collects bucket indices holding a value above 9. Fh gets the real part of iPQ
                ' between the wire sum and the vector pointing opposite that bucket.
                ReDim Fb(Kk)
                Kk = 0
                For Kb = 0 To 31
                    If Ha(Kb) > 9 Then
                        T_Buti = Ragi((Kb + 16) * 3.14159265358979 / 16)
                        D_T_Sa = iPQ(D_Onaji, T_Buti)
                        Fh(Kb) = D_T_Sa.R
                        Fb(Kk) = Kb
                        Kk = Kk + 1
                    End If
                Next
                If Kk > 1 Then
                    ' Orders the collected buckets so that larger Fh values come first, using the
                    ' slot past the counted entries as swap space.
                    For i = 0 To Kk - 1
                        Fw = Fh(Fb(i))
                        For Kb = i + 1 To Kk
                            If Fw < Fh(Fb(Kb)) Then
                                Fb(Kk) = Fb(i)
                                Fb(i) = Fb(Kb)
                                Fb(Kb) = Fb(Kk)
                                Fw = Fh(Fb(i))
                            End If
                        Next
                    Next
                End If
                For i = 0 To Kk - 1
                    Kb = Fb(i)
                    T_Buti = Ragi((Kb + 16) * 3.14159265358979 / 16)

                    ' Dim with bounds inside the loop allocates a new array each pass, so FF
                    ' starts at zeros for every support.
                    Dim FF(2) As Single
                    ' A ratio is taken per component only when residual and support share a sign.
                    ' For example, residual R 0.8 and support R 0.5 give FF(0) = 1.6, while I 0.3
                    ' against -0.2 leaves FF(1) at 0, so FF(2) becomes 1.6.
                    If (T_Suii.R > 0 And T_Buti.R > 0) Or (T_Suii.R < 0 And T_Buti.R < 0) Then
                        FF(0) = T_Suii.R / (T_Buti.R + 0.00000000000000000001)
                    End If
                    If (T_Suii.I > 0 And T_Buti.I > 0) Or (T_Suii.I < 0 And T_Buti.I < 0) Then
                        FF(1) = T_Suii.I / (T_Buti.I + 0.00000000000000000001)
                    End If
                    ' When both component ratios exist, the one closer to the magnitude ratio
                    ' iABS(T_Suii) / iABS(T_Buti) is used.
                    If FF(0) > 0 And FF(1) > 0 Then
                        FF(2) = iABS(T_Suii) / iABS(T_Buti)
                        If Math.Abs(FF(2) - FF(0)) < Math.Abs(FF(2) - FF(1)) Then
                            FF(2) = FF(0)
                        Else
                            FF(2) = FF(1)
                        End If
                    ElseIf FF(0) > 0 Then
                        FF(2) = FF(0)
                    ElseIf FF(1) > 0 Then
                        FF(2) = FF(1)
                    End If
                    If FF(2) > 0 Then
                        ' The support vector is scaled by the negated ratio and combined with the
                        ' residual. The result is kept only if its iABS is smaller, so each
                        ' support can only reduce the remaining imbalance.
                        T_Buti.R = T_Buti.R * -FF(2)
                        T_Buti.I = T_Buti.I * -FF(2)
                        D_T_Sa = iSum(T_Suii, T_Buti)
                        If iABS(T_Suii) > iABS(D_T_Sa) Then
                            T_Suii = D_T_Sa
                        End If

                    End If
                Next
            End If
            Th = -1
            FGa = 0
            ' Scans 48 steps over the 32 buckets so the gap across bucket 31 to 0 is also seen.
            ' FGa is set when two consecutive occupied buckets are 15 or more apart, e.g. occupied
            ' buckets 2 and 20 (18 apart).
            For i = 0 To 47
                If Ha(i Mod 32) > 0 Then
                    If Th >= 0 And i - Th >= 15 Then FGa = True
                    Th = i
                End If
            Next

            ' A pole is marked only if the residual after supports exceeds 0.6, the lines leave a
            ' wide empty arc, and the wire-only pull exceeds 0.75.
            If iABS(T_Suii) > 0.6 And FGa And iABS(D_Onaji) > 0.75 Then
                Th = H32(iRag(D_Onaji) * 180 / 3.14159265358979)
                ' The bucket the wire pull points into gives the colour through Ha mod 10: 2 or
                ' more gives QBColor light red, 1 light green, and 0 light blue. The value i + 1
                ' is added to FH_kaju.
                i = Ha(Th) Mod 10
                Dim C_Color As Color
                If i >= 2 Then
                    C_Color = ColorTranslator.FromOle(QBColor(12))
                ElseIf i = 1 Then
                    C_Color = ColorTranslator.FromOle(QBColor(10))
                Else
                    C_Color = ColorTranslator.FromOle(QBColor(9))
                End If
                k = WCP_Sh(1, n)
                P(0) = XYZ(D * 2) / 800000
                Q(0) = XYZ(D * 2 + 1) / 1200000 '緯度方向

                Ii(0) = (WCPxy(2 * k) + P(0) + 142 - Xmin) / Xpc
                Jj(0) = (YMax - WCPxy(1 + 2 * k) - Q(0) - 42) / Ypc

                ' Alpha 50 makes the 20-pixel circle translucent so the map stays readable
                ' underneath; the brush is disposed at once because a new one is made per pole.
                P_brush = New SolidBrush(Color.FromArgb(50, C_Color))
                g.FillEllipse(P_brush, Ii(0) - 10, Jj(0) - 10, 20, 20)
                P_brush.Dispose()
                FH_kaju(n) = FH_kaju(n) + i + 1
            End If

        Next

        ' The graphics object is released before Refresh so the drawn markers appear on screen.
        g.Dispose()
        Picture1.Refresh()
    End Sub
    Private Sub Hi_Click(sender As Object, e As EventArgs) Handles Hi.Click


    End Sub

    ''' <summary>
    ''' Searches trunk lines whose name contains TextBox15's text (an empty text matches every line
    ''' because InStr returns 1). It stops at the first row whose pole number equals TextBox16's
    ''' value or exceeds it by less than 5.
    ''' </summary>
    Private Sub Button25_Click_1(sender As Object, e As EventArgs) Handles Button25.Click
        Dim D_T_ToP As Integer
        Dim j As Integer
        Dim i As Integer

        ' Calls the menu's click handler rather than setting Checked, so whatever that handler
        ' does to show the lines also runs.
        If SoudensenH.Checked = False Then '早送り
            SoudensenH_Click(SoudensenH, New System.EventArgs)
        End If
        For j = 0 To KanDtN
            If InStr(KansenMei(j), TextBox15.Text) > 0 Then
                ' Dt stores all trunk lines one after another; D_T_ToP is the first row of line j
                ' and advances by KansenSu(j) after each line.
                For i = D_T_ToP To D_T_ToP + KansenSu(j) - 1
                    If Val(TextBox16.Text) = Dt(2, i) Or (Val(TextBox16.Text) < Dt(2, i) And Math.Abs(Dt(2, i) - Val(TextBox16.Text)) < 5) Then
                        JyX = 日本測地変換X(Dt(1, i), Dt(0, i))
                        JyY = 日本測地変換Y(Dt(1, i), Dt(0, i))
                        MapSiz = 9
                        Option1(9).Checked = True
                        If Option1(9).Checked = False Then
                            Option1(9).Checked = True
                        End If
                        ' DNoJp is 2 only while Command1_Click redraws the map at the found point,
                        ' then goes back to 0.
                        DNoJp = 2 '2個の電柱No
                        Command1_Click(Command1, New EventArgs())
                        DNoJp = 0 '2個の電柱No
                        ' If the redraw left scale option 9 unchecked, the whole search runs again
                        ' so the map ends at that scale.
                        If Option1(9).Checked = False Then
                            Button25_Click_1(Button25, New EventArgs())
                        End If
                        Exit Sub
                    End If
                Next
            End If
            D_T_ToP = D_T_ToP + KansenSu(j)
        Next
    End Sub

    Private Sub SouSah_Click(sender As Object, e As EventArgs) Handles SouSah.Click
        If SouSah.Checked = False Then
            SouSah.Checked = True
        Else
            SouSah.Checked = False
        End If
        ' Frame17, the search panel, follows the menu check; the caret goes to the line-name box
        ' so typing can begin at once.
        Frame17.Visible = SouSah.Checked
        フレーム()
        TextBox15.Focus()
    End Sub

    Private Sub TextBox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.TextChanged
        If InStr(TextBox15.Text, vbTab) > 0 Then
            ' Input with a tab, such as a pasted spreadsheet cell pair, is split: text after the
            ' first tab goes to TextBox16. That fires TextBox16's handler before TextBox15 is
            ' trimmed, and the trim re-fires this handler with no tab left.
            TextBox16.Text = Mid(TextBox15.Text, InStr(TextBox15.Text, vbTab) + 1)
            TextBox15.Text = Mid(TextBox15.Text, 1, InStr(TextBox15.Text, vbTab) - 1)
            Button25.Focus()

        ElseIf InStr(TextBox15.Text, "線") > 0 Then
            ' A name containing 線 is taken as a complete line name, so focus moves on to the pole
            ' number.
            TextBox16.Focus()
        End If
    End Sub

    Private Sub 重ね合わせ_Click(sender As Object, e As EventArgs) Handles 重ね合わせ.Click
        ' The overlay can be switched on only when 地番_Type is 0; any other click turns it off and
        ' removes the background image.
        If 重ね合わせ.Checked = False And 地番_Type = 0 Then
            重ね合わせ.Checked = True
        Else
            重ね合わせ.Checked = False

            Picture1.BackgroundImage = Nothing
        End If
    End Sub

    Private Sub TextBox16_TextChanged(sender As Object, e As EventArgs) Handles TextBox16.TextChanged
        If InStr(TextBox16.Text, vbCr) > 0 Then
            ' A carriage return marks the end of the pole number: the text is cut before it, which
            ' re-fires this handler without a CR, and the search runs.
            TextBox16.Text = Mid(TextBox16.Text, 1, InStr(TextBox16.Text, vbCr) - 1)
            Button25_Click_1(Button25, New EventArgs())
            Button25.Focus()
        End If
    End Sub

    Private Sub Picture1_MouseClick(sender As Object, e As MouseEventArgs) Handles Picture1.MouseClick
        Dim Gi, Gj As Double
        Dim V As Short
        ' Integer division by &H100000 turns MouseButtons into 1 for left, 2 for right and 4 for
        ' middle, so 2 below means a right click.
        Dim MouseBtn As Short = e.Button \ &H100000
        Dim KeybUD As Short = Control.ModifierKeys \ &H10000 'Shift键是1，Ctrl键是2，Alt键是4
        ' Converts the click pixel to map coordinates around the centre XE, YN, the inverse of the
        ' pixel conversion used for drawing.
        Gi = XE + (e.X - MapSizX / 2) * Xpc - 142
        Gj = YN - (e.Y - MapSizY / 2) * Ypc - 42

        地番図読み込みToolStripMenuItem.Visible = False
        地番図削除ToolStripMenuItem.Visible = False

        Dim sP As Point, li As Short, LN, LN0, LN1 As Short
        If MouseBtn = 2 And ToolTip1.Tag >= 0 And 設備画像.Checked = True Then '設備画像
            ' A right click more than 0.0002 map units from the photo under the tooltip offers
            ' moving it there, with the new position in the menu Tag as "Gi_Gj"; a closer click
            ' offers the photo actions.
            If ((PotoURLDT(ToolTip1.Tag).y - Gj) ^ 2 + (PotoURLDT(ToolTip1.Tag).x - Gi) ^ 2) ^ 0.5 > 0.0002 Then
                座標変更ToolStripMenuItem.Visible = True
                座標変更ToolStripMenuItem.Tag = Gi & "_" & Gj
                削除ToolStripMenuItem.Visible = False
                画像GPS変更ToolStripMenuItem.Visible = False
                開くToolStripMenuItem.Visible = False
                ダウンロードToolStripMenuItem.Visible = False
                IEで開くToolStripMenuItem.Visible = False
            Else
                座標変更ToolStripMenuItem.Visible = False
                削除ToolStripMenuItem.Visible = True
                画像GPS変更ToolStripMenuItem.Visible = True
                開くToolStripMenuItem.Visible = True
                ダウンロードToolStripMenuItem.Visible = True
                ' URLs containing 360 get the IE entry instead of the ordinary open and preview
                ' entries.
                If InStr(PotoURLDT(ToolTip1.Tag).URL, "360") > 0 Then
                    IEで開くToolStripMenuItem.Visible = True
                    開くToolStripMenuItem.Visible = False
                    プレビュー表示ToolStripMenuItem.Visible = False
                Else
                    IEで開くToolStripMenuItem.Visible = False
                    プレビュー表示ToolStripMenuItem.Visible = True
                End If
            End If
            sP = New Point(e.X + Panel1.Left + Me.Left - 135, e.Y + Panel1.Top + Me.Top - 25)
            PictureBox11.Top = e.Y
            PictureBox11.Left = e.X
            PictureBox11.Visible = False
            ContextMenuStrip1.Show(Button1, sP)
        ElseIf MouseBtn = 2 Then
            sP = New Point(e.X + Panel1.Left + Me.Left - 135, e.Y + Panel1.Top + Me.Top - 25)
            ' LN0 is the nearest centre distance so far, in pixels, starting at 2000; LN is the
            ' chosen parcel-map index, with -1 meaning none.
            LN0 = 2000
            LN = -1
            If LB3.Text = "" Then
                電柱NoコピーToolStripMenuItem.Visible = False
            Else
                電柱NoコピーToolStripMenuItem.Visible = True
            End If
            If Val(LB3.Tag) = 0 Or TrColor < 5 Then
                P管理NoコピーToolStripMenuItem.Visible = False
            Else
                P管理NoコピーToolStripMenuItem.Visible = True
            End If
            If 地番図取り込みToolStripMenuItem.Checked And CheckBox3.Checked And KozN > 0 Then
                For li = 0 To KozN - 1
                    ' A pndt map is an axis-aligned box with X0 and Y0 as the larger edges; a
                    ' click inside it scores its distance to the box centre.
                    If Gi < KozDT(li).X0 And Gi > KozDT(li).X1 And Gj < KozDT(li).Y0 And Gj > KozDT(li).Y1 And InStrRev(KozDT(li).URL, "pndt") > 0 Then
                        LN1 = Math.Pow((((KozDT(li).X0 + 142 - XMi) / Xpc + (KozDT(li).X1 + 142 - XMi) / Xpc) / 2 - e.X) ^ 2 + (((yMa - KozDT(li).Y0 - 42) / Ypc + (yMa - KozDT(li).Y1 - 42) / Ypc) / 2 - e.Y) ^ 2, 0.5)
                        If LN0 > LN1 Then
                            LN0 = LN1
                            LN = li
                        End If
                    ElseIf InStrRev(KozDT(li).URL, "pnd3") > 0 Then
                        Dim pp(3) As Point, Xm(1), Ym(1) As Integer
                        pp(0).X = (KozDT(li).X0 + 142 - XMi) / Xpc
                        pp(0).Y = (yMa - KozDT(li).Y0 - 42) / Ypc
                        pp(1).X = (KozDT(li).X + 142 - XMi) / Xpc
                        pp(1).Y = (yMa - KozDT(li).Y - 42) / Ypc
                        pp(2).X = (KozDT(li).X1 + 142 - XMi) / Xpc
                        pp(2).Y = (yMa - KozDT(li).Y1 - 42) / Ypc
                        ' A pnd3 map is a parallelogram from three corners; the fourth is pp0 plus
                        ' the edge from pp1 to pp2.
                        pp(3).X = pp(0).X + (pp(2).X - pp(1).X)
                        pp(3).Y = pp(0).Y + (pp(2).Y - pp(1).Y)
                        Xm(0) = pp(0).X
                        Ym(0) = pp(0).Y
                        Xm(1) = pp(0).X
                        Ym(1) = pp(0).Y
                        For V = 1 To 3
                            If Xm(0) > pp(V).X Then Xm(0) = pp(V).X '枠
                            If Xm(1) < pp(V).X Then Xm(1) = pp(V).X
                            If Ym(0) > pp(V).Y Then Ym(0) = pp(V).Y
                            If Ym(1) < pp(V).Y Then Ym(1) = pp(V).Y
                        Next
                        ' A cheap bounding-box test runs first, so the angle test only runs for
                        ' clicks near the shape.
                        If Xm(0) < e.X And Xm(1) > e.X And Ym(0) < e.Y And Ym(1) > e.Y Then
                            Dim cosA, LA As Single, cosC, LC As Single, LB As Single
                            LA = 0
                            For V = 0 To 3
                                LB = Math.Pow((pp(V).X - pp((V + 1) Mod 4).X) ^ 2 + (pp(V).Y - pp((V + 1) Mod 4).Y) ^ 2, 0.5)
                                cosA = Math.Pow((pp(V).X - e.X) ^ 2 + (pp(V).Y - e.Y) ^ 2, 0.5)
                                LC = Math.Pow((e.X - pp((V + 1) Mod 4).X) ^ 2 + (e.Y - pp((V + 1) Mod 4).Y) ^ 2, 0.5)
                                ' Law of cosines: cosA and LC are the distances from the click to
                                ' both ends of an edge, and LB is the edge length, giving the
                                ' angle that edge spans at the click.
                                cosC = (cosA ^ 2 + LC ^ 2 - LB ^ 2) / (2 * cosA * LC)
                                LA = LA + Math.Abs(Math.Acos(cosC) * 180 / 3.14159265358979)
                            Next
                            ' Inside the shape the four angles add up to 360 degrees and outside
                            ' to less; 359 leaves room for rounding.
                            If LA >= 359 Then '計測
                                LN1 = Math.Pow(((Xm(0) + Xm(1)) / 2 - e.X) ^ 2 + ((Ym(0) + Ym(1)) / 2 - e.Y) ^ 2, 0.5)
                                If LN0 > LN1 Then
                                    LN0 = LN1
                                    LN = li
                                End If
                            End If
                        End If
                    End If
                Next
                ' The nearest matching map's index goes into both menu Tags so the load and delete
                ' actions know which entry to use.
                If LN >= 0 Then
                    地番図読み込みToolStripMenuItem.Visible = True
                    地番図読み込みToolStripMenuItem.Tag = LN
                    地番図削除ToolStripMenuItem.Visible = True
                    地番図削除ToolStripMenuItem.Tag = LN
                End If
            End If
            If Line2.Visible = False Then
                ' The general menu is shown only while Line2 is hidden, shifted from the
                ' click-derived point.
                sP.X = sP.X + 140 : sP.Y = sP.Y + 50
                ContextMenuStrip2.Show(sP)
                Debug.Print(sP.X)
            End If
        End If
    End Sub

    Private Sub 低圧線経路検索MenuItem_Click(sender As Object, e As EventArgs) Handles 低圧線経路検索MenuItem.Click
        If 低圧線経路検索MenuItem.Checked = False Then
            低圧線経路検索MenuItem.Checked = True
            ' Opening the route search clears both inputs and disables Button26 and Button27 until
            ' new input is given.
            GroupBox3.Visible = True
            Button26.Enabled = False
            Button27.Enabled = False
            TextBox17.Text = "" : TextBox18.Text = ""
            TextBox17.Focus()
        Else
            低圧線経路検索MenuItem.Checked = False
            GroupBox3.Visible = False
        End If
        フレーム()
    End Sub
End Class
