' Handles mouse presses on Picture1. It first turns the pixel position into map coordinates, then
' acts according to the button and the Shift/Ctrl state. Depending on that state it anchors or
' edits Line2, picks a correction point, hit-tests stored records and segments, fills text boxes,
' copies text to the clipboard, or enters and creates folders under HosyuDir. Stored positions
' omit an origin of 142 in x and 42 in y, which is added back whenever they meet press
' coordinates. Order matters: Line2 is hidden before the searches, and any text in LB3 blocks
' them. A segment already shown in Line2 stops the LoWN search.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Most branches end with Exit Sub, so the code after a branch runs only when that branch falls
    ''' through.
    ''' </summary>
    Private Sub Picture1_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Picture1.MouseDown
        ' MouseButtons flags are divided down. Left (&H100000) gives 1, Right (&H200000) gives 2
        ' and Middle gives 4. Left+Right gives 3, which matches no Keys test below, so such a
        ' press reaches the Exit Sub near the end of the branch.
        Dim Keys As Short = eventArgs.Button \ &H100000
        ' Shift (&H10000) becomes 1, Control (&H20000) becomes 2, and Shift+Control becomes 3. Alt
        ' adds 4, so with Alt held every test against 0, 1, 2 or 3 fails.
        Dim Shifts As Short = Control.ModifierKeys \ &H10000
        Dim X As Double = eventArgs.X
        Dim Y As Double = eventArgs.Y
        ' While the form shows the wait cursor, the press is ignored entirely and MButton keeps
        ' its previous value.
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        ' MButton keeps the button code of the latest accepted press in a field outside this
        ' method.
        MButton = Keys
        Dim MyBox As Short
        Dim x2 As Double
        Dim y2 As Double
        Dim Xrng(1) As Single
        Dim Yrng(1) As Single
        Dim Xcd(1) As Single
        Dim Ycd(1) As Single
        Dim I As Integer
        Dim MI As Integer
        Dim KMI As Integer
        Dim dXcd As Double
        Dim dycd As Double
        Dim Tem As Double
        Dim dx2 As Double
        Dim JyP As Single, Jyt As Single
        Dim Myer2 As Short
        Dim SC As Single
        Dim ZHX As Single, JHY As Single
        Dim Xzure As Short, Yzure As Short
        Dim Iminn As Single
        Dim IMI As Integer
        Dim dZm As Integer
        Dim XL As Integer, YL As Integer
        ' XE,YN is the map point at the centre of the MapSizX by MapSizY view, and Xpc,Ypc are map
        ' units per pixel. The y term is negated because screen y grows downward. Example:
        ' MapSizX=800, X=500, XE=140 and Xpc=0.0001 give dXcd = 140 + 100*0.0001 = 140.01.
        dXcd = XE + (X - MapSizX / 2) * Xpc
        dycd = YN - (Y - MapSizY / 2) * Ypc
        ' Ctrl+left only anchors the start of Line2 at the press point and returns.
        If Shifts = 2 And Keys = 1 Then
            Line2.X1 = X
            Line2.Y1 = Y
            Exit Sub
        End If
        ' Ctrl+Shift+left zeroes Line2, then hit-tests each of the two P9_EN end points within 3
        ' pixels in both directions.
        If Shifts = 3 And Keys = 1 Then
            Line2.X1 = 0
            Line2.Y1 = 0
            Line2.X2 = 0
            Line2.Y2 = 0
            ' XMi and yMa are separate fields from Xmin and YMax. Example: R-XMi = 0.005 with Xpc
            ' = 0.0001 puts the point at pixel 50, so presses from X=47 to X=53 hit it.
            If (P9_EN(0).R - XMi) / Xpc + 3 >= X And (yMa - P9_EN(0).I) / Ypc + 3 >= Y And (P9_EN(0).R - XMi) / Xpc - 3 <= X And (yMa - P9_EN(0).I) / Ypc - 3 <= Y Then
                Line2.X1 = X
                Line2.Y1 = Y
                ' The press goes into X1,Y1 and its negation into X2,Y2. The P9_EN(1) branch does
                ' the reverse, so the two cases leave Line2 with opposite sign patterns.
                Line2.X2 = -X
                Line2.Y2 = -Y
                Shape4.Visible = True
                Shape4.Left = (P9_EN(0).R - XMi) / Xpc
                Shape4.Top = (yMa - P9_EN(0).I) / Ypc
                ' Width and Height receive the same values as Left and Top, so all four Shape4
                ' fields carry the end point's pixel position when Shape4_Vew runs.
                Shape4.Width = Shape4.Left
                Shape4.Height = Shape4.Top
                Call Shape4_Vew()
                Exit Sub
            End If
            ' This test runs only when end point 0 missed, because that branch exits; when both
            ' end points lie within 3 pixels, end point 0 is taken.
            If (P9_EN(1).R - XMi) / Xpc + 3 >= X And (yMa - P9_EN(1).I) / Ypc + 3 >= Y And (P9_EN(1).R - XMi) / Xpc - 3 <= X And (yMa - P9_EN(1).I) / Ypc - 3 <= Y Then
                Line2.X2 = X
                Line2.Y2 = Y
                Line2.X1 = -X
                Line2.Y1 = -Y
                Shape4.Visible = True
                Shape4.Left = (P9_EN(1).R - XMi) / Xpc
                Shape4.Top = (yMa - P9_EN(1).I) / Ypc
                Shape4.Width = Shape4.Left
                Shape4.Height = Shape4.Top
                Call Shape4_Vew()
            End If
            ' The branch ends here whether or not an end point was hit; a miss leaves Line2 at all
            ' zeros.
            Exit Sub
        End If
        ' Shift+left while 座標位置補正データToolStripMenuItem is checked picks a correction point. Every
        ' other combination, including Shift+left with the menu off, goes to the Else branch.
        If Shifts = 1 And Keys = 1 And 座標位置補正データToolStripMenuItem.Checked Then
            ' LB5.Tag holds a point index chosen earlier. An index of 0, or a tag that Val reads
            ' as 0, skips the quick re-check of that point.
            If Val(LB5.Tag) > 0 Then
                ' The stored point is XY plus its XYZ offset scaled by 1/800000 in x and 1/1200000
                ' in y, compared with the press minus the 142/42 origin. The tolerances
                ' 0.0000375*800000 and 0.000025*1200000 both come to 30 XYZ units.
                If 座標補正.XY(Val(LB5.Tag) * 2) + 座標補正.XYZ(Val(LB5.Tag) * 2) / 800000 <= dXcd - 142 + 0.0000375 And 座標補正.XY(Val(LB5.Tag) * 2) + 座標補正.XYZ(Val(LB5.Tag) * 2) / 800000 >= dXcd - 142 - 0.0000375 And 座標補正.XY(Val(LB5.Tag) * 2 + 1) + 座標補正.XYZ(Val(LB5.Tag) * 2 + 1) / 1200000 >= dycd - 42 - 0.000025 And 座標補正.XY(Val(LB5.Tag) * 2 + 1) + 座標補正.XYZ(Val(LB5.Tag) * 2 + 1) / 1200000 <= dycd - 42 + 0.000025 Then
                    ' On a hit, DZm(0) keeps the index and DZm(2..3) the press pixel. DZxy gets
                    ' the point's XY position with the origin added back, without the XYZ offset.
                    dZm = Val(LB5.Tag)
                    座標補正.DZm(0) = dZm
                    座標補正.DZm(2) = X
                    座標補正.DZm(3) = Y
                    座標補正.DZxy(0) = 座標補正.XY(Val(LB5.Tag) * 2) + 142
                    座標補正.DZxy(1) = 座標補正.XY(1 + Val(LB5.Tag) * 2) + 42
                    Shape4.Visible = True
                    ' Ycd(0) is passed to Zdx with the index and afterwards used as the y shift,
                    ' while Zdx's return value is the x shift. Both are added to XY before
                    ' converting to pixels with Xmin and YMax, which hold whatever the plain
                    ' left-press path below last stored.
                    Xcd(0) = 座標補正.Zdx(Ycd(0), 座標補正.DZm(0))
                    Shape4.Left = (座標補正.XY(2 * dZm) + Xcd(0) + 142 - Xmin) / Xpc
                    Shape4.Top = (YMax - 座標補正.XY(1 + 2 * dZm) - Ycd(0) - 42) / Ypc
                    Shape4.Width = Shape4.Left
                    Shape4.Height = Shape4.Top
                    Shape4_Vew()
                    Exit Sub
                End If
            End If
            ' Without a quick hit, ZuMx is asked with the origin-free press position and its
            ' result is read back from dZm. A dZm of 0 leaves all state untouched, so the press
            ' then changes nothing.
            Xcd(0) = 座標補正.ZuMx(dXcd - 142, dycd - 42, Ycd(0), dZm)
            If dZm > 0 Then
                座標補正.DZm(0) = dZm
                座標補正.DZm(2) = X
                座標補正.DZm(3) = Y
                座標補正.DZxy(0) = 座標補正.XY(dZm * 2) + 142
                座標補正.DZxy(1) = 座標補正.XY(1 + dZm * 2) + 42
                Shape4.Visible = True
                ' Zdx replaces the Xcd(0) value ZuMx returned; the placement that follows matches
                ' the quick-hit branch above.
                Xcd(0) = 座標補正.Zdx(Ycd(0), 座標補正.DZm(0))
                Shape4.Left = (座標補正.XY(2 * dZm) + Xcd(0) + 142 - Xmin) / Xpc
                Shape4.Top = (YMax - 座標補正.XY(1 + 2 * dZm) - Ycd(0) - 42) / Ypc
                Shape4.Width = Shape4.Left
                Shape4.Height = Shape4.Top
                Shape4_Vew()
            End If
        Else
            ' Each FusnPI entry within 9 pixels of the press is handled. The loop has no Exit For,
            ' so with several nearby entries a left press handles every one and a right press
            ' leaves GroupBox1 showing the last.
            If FusnPN > 0 Then
                For MI = 0 To FusnPN - 1
                    ' FusnDt positions are stored without the 142/42 origin, so the origin is
                    ' subtracted from the press instead; Xpc*9 is nine pixels in map units.
                    If dXcd - 142 + Xpc * 9 > FusnDt(FusnPI(MI)).x And dXcd - 142 - Xpc * 9 < FusnDt(FusnPI(MI)).x And dycd - 42 + Ypc * 9 > FusnDt(FusnPI(MI)).y And dycd - 42 - Ypc * 9 < FusnDt(FusnPI(MI)).y Then
                        If Keys = 1 Then
                            If FusnDt(FusnPI(MI)).URL <> "" Then
                                Dim RetVal As Integer
                                ' A left press on an entry with a non-empty URL starts the browser
                                ' program at a fixed path with the URL appended; the returned
                                ' process id is not used.
                                RetVal = Shell("C:\Program Files\Internet Explorer\iexplore.exe " & FusnDt(FusnPI(MI)).URL, AppWinStyle.NormalFocus)
                            End If
                        Else
                            If Keys = 2 Then
                                ' A right press opens GroupBox1. The tags keep the entry's
                                ' position with the origin restored, the texts its Msg and URL,
                                ' and GroupBox1.Tag the FusnDt index.
                                GroupBox1.Visible = True
                                TextBox5.Tag = FusnDt(FusnPI(MI)).x + 142
                                TextBox6.Tag = FusnDt(FusnPI(MI)).y + 42
                                TextBox5.Text = FusnDt(FusnPI(MI)).Msg
                                TextBox6.Text = FusnDt(FusnPI(MI)).URL
                                GroupBox1.Tag = FusnPI(MI)
                                フレーム()
                                Button8.Visible = True
                                Button9.Visible = True
                                Button7.Visible = True
                            End If
                        End If
                    End If
                Next
            End If
            If Keys = 1 Then
                ' A press inside the xL/yL rectangle is kept in XDS/YDS, but only while MapSiz is
                ' below Sizu; otherwise the tests below run.
                If X >= Me.xL(0) And X <= Me.xL(1) And Y >= Me.yL(0) And Y <= Me.yL(1) And MapSiz < Sizu Then
                    XDS = X
                    YDS = Y
                Else
                    ' Shape1(3) and then Shape3 are tested only while visible. A hit stores the
                    ' press in XYES or UrlXY and leaves the other markers as they were.
                    If Shape1(3).Visible And X >= Shape1(3).Left And X <= Shape1(3).Left + Shape1(3).Width And Y >= Shape1(3).Top And Y <= Shape1(3).Top + Shape1(3).Height Then
                        XYES(0) = X
                        XYES(1) = Y
                    Else
                        If Shape3.Visible And X >= Shape3.Left And X <= Shape3.Left + Shape3.Width And Y >= Shape3.Top And Y <= Shape3.Top + Shape3.Height Then
                            UrlXY(0) = X
                            UrlXY(1) = Y
                        Else
                            ' When no region was hit, -1 in XDS, XYES(0) and UrlXY(0) marks that
                            ' state. The press pixel and Panel1's current Top/Left are saved in
                            ' Xmap/Ymap and OTop/OLef.
                            XDS = -1
                            XYES(0) = -1
                            UrlXY(0) = -1
                            Xmap = X
                            Ymap = Y
                            OTop = Panel1.Top
                            OLef = Panel1.Left
                        End If
                    End If
                End If
                ' YMax and Xmin are the map coordinates of pixel (0,0), the inverse of the
                ' dXcd/dycd formula. Every pixel placement below computes (coordinate - Xmin)/Xpc
                ' and (YMax - coordinate)/Ypc. Example: YN=42.5, MapSizY=600 and Ypc=0.0001 give
                ' YMax=42.53.
                YMax = YN + MapSizY / 2 * Ypc
                Xmin = XE - MapSizX / 2 * Xpc
                ' The previous selection is cleared before searching. Later blocks set
                ' Line2.Visible back to True on a hit, and the LoWN block reads it to stay out
                ' when an earlier block already selected a segment.
                Line2.Visible = False
                Label5(199).Visible = False
                Line2_Vew()
                ' UALF_Rai records 0 to RaiN are converted by JGS into JHY/ZHX and compared with
                ' the press within 3 pixels, with no origin shift. Exit For keeps only the first
                ' record hit.
                If UALF_Men.Checked And Sizu >= 1 Then
                    For I = 0 To RaiN
                        JGS(UALF_Rai(I).N, UALF_Rai(I).E, JHY, ZHX)
                        If dXcd + Xpc * 3 > ZHX And dXcd - Xpc * 3 < ZHX And dycd + Ypc * 3 > JHY And dycd - Ypc * 3 < JHY Then
                            ' Once LB3.Text is non-empty, the segment searches below stay out,
                            ' since they all require it to be empty. The Hakei values are divided
                            ' by 10 for display.
                            LB3.Text = VB6.Format(CDeW(UALF_Rai(I).DeTm), "yyyy/mm/DD hh:mm:ss") & _
                            ",N" & UALF_Rai(I).N & "-E" & ZHX & ", " & CInt(UALF_Rai(I).I) & "kA," & _
                            "0-Pμs=" & UALF_Rai(I).Hakei(0) / 10 & "μS,P-0μs=" & UALF_Rai(I).Hakei(1) / 10 & "μS"
                            ' SC is 111.11 km times the cosine of latitude MyN, the kilometres per
                            ' degree of longitude there; at MyN=35 it is about 91.0.
                            SC = 111.11 * Math.Cos(MyN * 3.14159265358979 / 180)
                            ' XL,YL are the record's pixel position, computed with the same
                            ' top-left formula as Xmin and YMax.
                            XL = (ZHX - (XE - MapSizX / 2 * Xpc)) / Xpc
                            YL = (YN + MapSizY / 2 * Ypc - JHY) / Ypc
                            ' Xpc*SC is the kilometres one pixel spans east-west, so dividing
                            ' Gosa/100 by it gives pixels, rounded by the Integer conversion.
                            ' Example: Gosa(1)=50, Xpc=0.0001 and SC=91 give 0.5/0.0091, which
                            ' rounds to 55 pixels.
                            Dim Jy As Integer = UALF_Rai(I).Gosa(1) / 100 / (Xpc * SC)
                            Dim Jx As Integer = UALF_Rai(I).Gosa(2) / 100 / (Xpc * SC)
                            Dim Jk As Integer = UALF_Rai(I).Gosa(0) / 100
                            ' Mv divides the kilometres per pixel across (Xpc*SC) by those down
                            ' (Ypc*111). With Xpc=Ypc and SC=91 it is about 0.82; 傾斜楕円 receives it
                            ' with the centre, the two extents and Gosa(0)/100.
                            Dim Mv As Single = Xpc * SC / (Ypc * 111)
                            Call 傾斜楕円(XL, YL, Jy, Jx, Jk, Mv)
                            Picture1.Refresh()
                            Exit For
                        End If
                    Next
                End If
                ' In KisuuST mode each press stores its map position in column KisuuLinN of
                ' KisuuXY and starts a zero-length Line3 segment there.
                If KisuuST Then
                    KisuuXY(0, KisuuLinN) = dXcd
                    KisuuXY(1, KisuuLinN) = dycd
                    Line3(KisuuLinN).Visible = True
                    Line3(KisuuLinN).X1 = X
                    Line3(KisuuLinN).Y1 = Y
                    Line3(KisuuLinN).X2 = X
                    Line3(KisuuLinN).Y2 = Y
                    ' The previous segment is stretched to end at this press, so consecutive
                    ' presses form a chain.
                    If KisuuLinN > 0 Then
                        Line3(KisuuLinN - 1).X2 = X
                        Line3(KisuuLinN - 1).Y2 = Y
                    End If
                    ' The chain closes when the point count reaches Combo1's number or 10,
                    ' whichever comes first, by joining the last segment to Line3(0)'s start.
                    ' Example: Combo1 "4" closes on the fourth press, when KisuuLinN is 3.
                    If KisuuLinN + 1 = Val(Combo1.Text) Or KisuuLinN + 1 = 10 Then
                        Line3(KisuuLinN).X2 = Line3(0).X1
                        Line3(KisuuLinN).Y2 = Line3(0).Y1
                        KisuuST = False
                        Command8(1).Enabled = True
                        Picture1.Refresh()
                        ' When KisuuMax is 0, the Command8(1) click handler runs at once with a
                        ' new EventArgs.
                        If KisuuMax = 0 Then Call Command8_Click(Command8(1), New System.EventArgs())
                        Picture1.Cursor = Cursors.Cross
                    Else
                        KisuuLinN = KisuuLinN + 1
                    End If
                    Line3_Vew()
                    ' While collecting points, the press skips every search, Shape1_Vew and the
                    ' final refresh.
                    Exit Sub
                End If
                ' The HiWN search needs no modifiers, an empty LB3, Hih checked and both SQ items
                ' unchecked. It keeps the nearest segment; Iminn starts at 100 map units as "none
                ' yet" and IMI at -1.
                If Shifts = 0 And HiWN > 0 And LB3.Text = "" And Hih.Checked And SQToolStripMenuItem.Checked = False And SQToolStripMenuItem1.Checked = False Then
                    Iminn = 100
                    IMI = -1
                    ' KMI runs from 0 to HiWN inclusive, so HiWnP needs HiWN+1 columns.
                    For KMI = 0 To HiWN
                        ' HiZure is a pixel shift of the drawn segment. A positive value moves it
                        ' down by Yzure; a negative one moves it right by its size, since X
                        ' positions subtract Xzure; zero means no shift. The search tolerances
                        ' grow by the same amount.
                        If HiZure(KMI) > 0 Then
                            Yzure = HiZure(KMI)
                            Xzure = 0
                        Else
                            If HiZure(KMI) < 0 Then
                                Xzure = HiZure(KMI)
                                Yzure = 0
                            Else
                                Yzure = 0
                                Xzure = 0
                            End If
                        End If
                        ' HiWnP(0..1,KMI) select the correction entries of the two ends, sign
                        ' dropped by Math.Abs, and HiWnP(2,KMI) selects the segment. Dnxy holds
                        ' x1,y1,x2,y2 at 4k..4k+3 without the 142/42 origin.
                        Xcd(0) = 座標補正.Zdx(Ycd(0), Math.Abs(HiWnP(0, KMI)))
                        Xcd(1) = 座標補正.Zdx(Ycd(1), Math.Abs(HiWnP(1, KMI)))
                        ' The ends are ordered into Xrng/Yrng so the bounding-box test works
                        ' whichever direction the segment was stored in.
                        If Dnxy(4 * HiWnP(2, KMI)) + Xcd(0) < Dnxy(2 + 4 * HiWnP(2, KMI)) + Xcd(1) Then
                            Xrng(0) = Dnxy(4 * HiWnP(2, KMI)) + Xcd(0)
                            Xrng(1) = Dnxy(2 + 4 * HiWnP(2, KMI)) + Xcd(1)
                        Else
                            Xrng(1) = Dnxy(4 * HiWnP(2, KMI)) + Xcd(0)
                            Xrng(0) = Dnxy(2 + 4 * HiWnP(2, KMI)) + Xcd(1)
                        End If
                        If Dnxy(1 + 4 * HiWnP(2, KMI)) + Ycd(0) < Dnxy(3 + 4 * HiWnP(2, KMI)) + Ycd(1) Then
                            Yrng(0) = Dnxy(1 + 4 * HiWnP(2, KMI)) + Ycd(0)
                            Yrng(1) = Dnxy(3 + 4 * HiWnP(2, KMI)) + Ycd(1)
                        Else
                            Yrng(1) = Dnxy(1 + 4 * HiWnP(2, KMI)) + Ycd(0)
                            Yrng(0) = Dnxy(3 + 4 * HiWnP(2, KMI)) + Ycd(1)
                        End If
                        ' The bounding box, widened by 3 pixels plus the shift, is a cheap
                        ' prefilter; only segments that pass get the line-distance tests.
                        If dXcd + Xpc * (3 - Xzure) > Xrng(0) + 142 And dXcd - Xpc * (3 - Xzure) < Xrng(1) + 142 And dycd + Ypc * (3 + Yzure) > Yrng(0) + 42 And dycd - Ypc * (3 + Yzure) < Yrng(1) + 42 Then
                            ' JyP is the slope in map units. The 1E-20 added to the run keeps a
                            ' vertical segment from dividing by zero and yields a huge slope
                            ' instead. Jyt is the intercept with the origin restored, so the line
                            ' can be evaluated at dXcd directly.
                            JyP = (Dnxy(1 + 4 * HiWnP(2, KMI)) + Ycd(0) - (Dnxy(3 + 4 * HiWnP(2, KMI)) + Ycd(1))) / (Dnxy(4 * HiWnP(2, KMI)) + Xcd(0) - (Dnxy(2 + 4 * HiWnP(2, KMI)) + Xcd(1)) + 0.00000000000000000001)
                            Jyt = Dnxy(1 + 4 * HiWnP(2, KMI)) + Ycd(0) + 42 - JyP * (Dnxy(4 * HiWnP(2, KMI)) + Xcd(0) + 142)
                            ' Tem is the segment's y at the press x, moved by the pixel shift. A
                            ' press within 6+Yzure pixels of it vertically becomes a candidate
                            ' with distance |dycd-Tem|.
                            Tem = JyP * dXcd + Jyt - Ypc * Yzure
                            If dycd + Ypc * (6 + Yzure) > Tem And dycd - Ypc * (6 + Yzure) < Tem Then
                                If Iminn > Math.Abs(dycd - Tem) Then
                                    Iminn = Math.Abs(dycd - Tem)
                                    IMI = KMI
                                End If
                            End If
                            ' The line is also solved for x at the press y, which catches steep
                            ' segments whose vertical gap is large. A slope of exactly 0 uses the
                            ' press x plus the shift. Both gaps compete for Iminn in raw map
                            ' units.
                            If JyP <> 0.0 Then
                                dx2 = (dycd - Jyt) / JyP - Xpc * Xzure
                            Else
                                dx2 = dXcd + Xpc * Xzure
                            End If
                            If dXcd + Xpc * (6 - Xzure) > dx2 And dXcd - Xpc * (6 - Xzure) < dx2 Then
                                If Iminn > Math.Abs(dXcd - dx2) Then
                                    Iminn = Math.Abs(dXcd - dx2)
                                    IMI = KMI
                                End If
                            End If
                        End If
                    Next KMI
                    ' The shift is recomputed for the winner because Xzure/Yzure still hold the
                    ' values of the last KMI iteration.
                    If IMI >= 0 Then
                        If HiZure(IMI) > 0 Then
                            Yzure = HiZure(IMI)
                            Xzure = 0
                        Else
                            If HiZure(IMI) < 0 Then
                                Xzure = HiZure(IMI)
                                Yzure = 0
                            Else
                                Yzure = 0
                                Xzure = 0
                            End If
                        End If
                        Line2.Visible = True
                        ' End points get the XYZ offsets scaled by 1/800000 and 1/1200000, as in
                        ' the correction-point check, then the same pixel shift used in the
                        ' search.
                        Line2.X1 = (Dnxy(4 * HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(HiWnP(0, IMI)) * 2) / 800000 + 142 - Xmin) / Xpc - Xzure
                        Line2.X2 = (Dnxy(2 + 4 * HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(HiWnP(1, IMI)) * 2) / 800000 + 142 - Xmin) / Xpc - Xzure
                        Line2.Y1 = (YMax - (Dnxy(1 + 4 * HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(HiWnP(0, IMI)) * 2 + 1) / 1200000) - 42) / Ypc + Yzure
                        Line2.Y2 = (YMax - (Dnxy(3 + 4 * HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(HiWnP(1, IMI)) * 2 + 1) / 1200000) - 42) / Ypc + Yzure
                        Dim Ikyori As Integer
                        ' Ikyori is the length in tenths of a metre. The y gap and the x gap
                        ' scaled by the cosine of end 2's latitude form a distance in degrees, and
                        ' 100000000/90 (about 1111111) converts degrees to decimetres. Example: a
                        ' north-south gap of 0.0001 gives 111, displayed after division by 10 as
                        ' 11.1.
                        Ikyori = Math.Sqrt((Dnxy(1 + 4 * HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(HiWnP(0, IMI)) * 2 + 1) / 1200000 - (Dnxy(3 + 4 * HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(HiWnP(1, IMI)) * 2 + 1) / 1200000)) ^ 2 + ((Dnxy(4 * HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(HiWnP(0, IMI)) * 2) / 800000 - (Dnxy(2 + 4 * HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(HiWnP(1, IMI)) * 2) / 800000)) * Math.Cos((Dnxy(3 + 4 * HiWnP(2, IMI)) + 42) * 3.141592 / 180)) ^ 2) * 100000000 / 90
                        ' LB5.Text joins the DentyuNo labels of both ends with siz, FedNo, Keikan
                        ' and the length. It is copied to the clipboard before the Sisetu suffix
                        ' is added, so the clipboard lacks that suffix.
                        LB5.Text = DentyuNo(Dnxy(4 * HiWnP(2, IMI)) + 142, Dnxy(1 + 4 * HiWnP(2, IMI)) + 42) & "⇔" & DentyuNo(Dnxy(2 + 4 * HiWnP(2, IMI)) + 142, Dnxy(3 + 4 * HiWnP(2, IMI)) + 42) & "太さ" & CInt(siz(HiWnP(2, IMI))) & ":F" & FedNo(HiWnP(2, IMI)) & ":" & CInt(Keikan(HiWnP(2, IMI))) & "m" & VB6.Format((Ikyori) / 10, "(##.0m)")
                        My.Computer.Clipboard.Clear()
                        My.Computer.Clipboard.SetText(LB5.Text)
                        If 個別管理高圧線データ使用ToolStripMenuItem.Checked Then
                            ' A Sisetu value of 0 shows 不明; any other value is shown plus 1900.
                            If Sisetu(HiWnP(2, IMI)) = 0 Then
                                LB5.Text = LB5.Text & ",不明"
                            Else
                                LB5.Text = LB5.Text & "," & Sisetu(HiWnP(2, IMI)) + 1900
                            End If
                        End If
                        Line2_Vew()
                        SelFed = FedNo(HiWnP(2, IMI))
                        ' Text2 receives SelFed only while Frame5 is visible and Val(Text2.Text)
                        ' is 0, which includes an empty box.
                        If Frame5.Visible And Val(Text2.Text) = 0 Then Text2.Text = SelFed
                        ' Label5(199) repeats LB5's text 5 pixels below and to the right of the
                        ' press.
                        Label5(199).Top = Y + 5
                        Label5(199).Left = X + 5
                        Label5(199).Text = LB5.Text
                        Label5(199).Visible = True
                        ' When TextBox1 has focus, or TextBox2 has focus and the segment's FedNo
                        ' equals TextBox3's number, the press pixel and IMI go to 経路No入力.
                        If TextBox1.Focused Then
                            経路No入力(X, Y, IMI)
                        Else
                            If TextBox2.Focused And FedNo(HiWnP(2, IMI)) = Val(TextBox3.Text) Then
                                経路No入力(X, Y, IMI)
                            End If
                        End If
                    End If
                End If
                ' The k_HiWN search repeats the nearest-segment logic on k_Dnxy with fixed 3-pixel
                ' box and 6-pixel line tolerances and no HiZure shifts. With 地中管路ToolStripMenuItem
                ' unchecked or k_HiWN at 0, the SQ searches in the Else run instead.
                If k_HiWN > 0 And 地中管路ToolStripMenuItem.Checked Then
                    Iminn = 100
                    IMI = -1
                    For KMI = 0 To k_HiWN
                        Xcd(0) = 座標補正.Zdx(Ycd(0), Math.Abs(k_HiWnP(0, KMI)))
                        Xcd(1) = 座標補正.Zdx(Ycd(1), Math.Abs(k_HiWnP(1, KMI)))
                        If k_Dnxy(4 * k_HiWnP(2, KMI)) + Xcd(0) < k_Dnxy(2 + 4 * k_HiWnP(2, KMI)) + Xcd(1) Then
                            Xrng(0) = k_Dnxy(4 * k_HiWnP(2, KMI)) + Xcd(0)
                            Xrng(1) = k_Dnxy(2 + 4 * k_HiWnP(2, KMI)) + Xcd(1)
                        Else
                            Xrng(1) = k_Dnxy(4 * k_HiWnP(2, KMI)) + Xcd(0)
                            Xrng(0) = k_Dnxy(2 + 4 * k_HiWnP(2, KMI)) + Xcd(1)
                        End If
                        If k_Dnxy(1 + 4 * k_HiWnP(2, KMI)) + Ycd(0) < k_Dnxy(3 + 4 * k_HiWnP(2, KMI)) + Ycd(1) Then
                            Yrng(0) = k_Dnxy(1 + 4 * k_HiWnP(2, KMI)) + Ycd(0)
                            Yrng(1) = k_Dnxy(3 + 4 * k_HiWnP(2, KMI)) + Ycd(1)
                        Else
                            Yrng(1) = k_Dnxy(1 + 4 * k_HiWnP(2, KMI)) + Ycd(0)
                            Yrng(0) = k_Dnxy(3 + 4 * k_HiWnP(2, KMI)) + Ycd(1)
                        End If
                        If dXcd + Xpc * 3 > Xrng(0) + 142 And dXcd - Xpc * 3 < Xrng(1) + 142 And dycd + Ypc * 3 > Yrng(0) + 42 And dycd - Ypc * 3 < Yrng(1) + 42 Then
                            JyP = (k_Dnxy(1 + 4 * k_HiWnP(2, KMI)) + Ycd(0) - (k_Dnxy(3 + 4 * k_HiWnP(2, KMI)) + Ycd(1))) / (k_Dnxy(4 * k_HiWnP(2, KMI)) + Xcd(0) - (k_Dnxy(2 + 4 * k_HiWnP(2, KMI)) + Xcd(1)) + 0.00000000000000000001)
                            Jyt = k_Dnxy(1 + 4 * k_HiWnP(2, KMI)) + Ycd(0) + 42 - JyP * (k_Dnxy(4 * k_HiWnP(2, KMI)) + Xcd(0) + 142)
                            Tem = JyP * dXcd + Jyt
                            If dycd + Ypc * 6 > Tem And dycd - Ypc * 6 < Tem Then
                                If Iminn > Math.Abs(dycd - Tem) Then
                                    Iminn = Math.Abs(dycd - Tem)
                                    IMI = KMI
                                End If
                            End If
                            If JyP <> 0.0 Then
                                dx2 = (dycd - Jyt) / JyP
                            Else
                                dx2 = dXcd + Xpc * Xzure
                            End If
                            If dXcd + Xpc * 6 > dx2 And dXcd - Xpc * 6 < dx2 Then
                                If Iminn > Math.Abs(dXcd - dx2) Then
                                    Iminn = Math.Abs(dXcd - dx2)
                                    IMI = KMI
                                End If
                            End If
                        End If
                    Next KMI
                    If IMI >= 0 Then
                        Line2.Visible = True
                        Line2.X1 = (k_Dnxy(4 * k_HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(k_HiWnP(0, IMI)) * 2) / 800000 + 142 - Xmin) / Xpc
                        Line2.X2 = (k_Dnxy(2 + 4 * k_HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(k_HiWnP(1, IMI)) * 2) / 800000 + 142 - Xmin) / Xpc
                        Line2.Y1 = (YMax - (k_Dnxy(1 + 4 * k_HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(k_HiWnP(0, IMI)) * 2 + 1) / 1200000) - 42) / Ypc
                        Line2.Y2 = (YMax - (k_Dnxy(3 + 4 * k_HiWnP(2, IMI)) + 座標補正.XYZ(Math.Abs(k_HiWnP(1, IMI)) * 2 + 1) / 1200000) - 42) / Ypc
                        ' LB5 receives the numeric distance Iminn, not a descriptive label.
                        LB5.Text = Iminn
                        ' PictureBox7 is emptied, drawn by 管路配置表示 for segment k_HiWnP(2,IMI), and
                        ' shown 5 pixels from the press with that segment index in its Tag.
                        PictureBox7.Image = Nothing
                        PictureBox7.BackgroundImage = Nothing
                        管路配置表示(AutoGraphics(PictureBox7), 0, 0, k_HiWnP(2, IMI))
                        AutoGraphics(PictureBox7).Dispose()
                        PictureBox7.Top = Y + 5
                        PictureBox7.Left = X + 5
                        PictureBox7.Tag = k_HiWnP(2, IMI)
                        PictureBox7.Visible = True
                        Line2_Vew()
                    End If
                Else
                    ' With SQToolStripMenuItem checked, Lo95xy is searched instead and no Zdx
                    ' correction is applied. Unlike the nearest searches above, the first segment
                    ' within tolerance ends the loop through Exit For.
                    If HiWN > 0 And LB3.Text = "" And SQToolStripMenuItem.Checked Then
                        For KMI = 0 To HiWN
                            If HiZure(KMI) > 0 Then
                                Yzure = HiZure(KMI)
                                Xzure = 0
                            Else
                                If HiZure(KMI) < 0 Then
                                    Xzure = HiZure(KMI)
                                    Yzure = 0
                                Else
                                    Yzure = 0
                                    Xzure = 0
                                End If
                            End If
                            If Lo95xy(4 * HiWnP(2, KMI)) < Lo95xy(2 + 4 * HiWnP(2, KMI)) Then
                                Xrng(0) = Lo95xy(4 * HiWnP(2, KMI))
                                Xrng(1) = Lo95xy(2 + 4 * HiWnP(2, KMI))
                            Else
                                Xrng(1) = Lo95xy(4 * HiWnP(2, KMI))
                                Xrng(0) = Lo95xy(2 + 4 * HiWnP(2, KMI))
                            End If
                            If Lo95xy(1 + 4 * HiWnP(2, KMI)) < Lo95xy(3 + 4 * HiWnP(2, KMI)) Then
                                Yrng(0) = Lo95xy(1 + 4 * HiWnP(2, KMI))
                                Yrng(1) = Lo95xy(3 + 4 * HiWnP(2, KMI))
                            Else
                                Yrng(1) = Lo95xy(1 + 4 * HiWnP(2, KMI))
                                Yrng(0) = Lo95xy(3 + 4 * HiWnP(2, KMI))
                            End If
                            ' The box and both line gaps use 3 pixels plus the HiZure shift.
                            If dXcd + Xpc * (3 - Xzure) > Xrng(0) + 142 And dXcd - Xpc * (3 - Xzure) < Xrng(1) + 142 And dycd + Ypc * (3 + Yzure) > Yrng(0) + 42 And dycd - Ypc * (3 + Yzure) < Yrng(1) + 42 Then
                                JyP = (Lo95xy(1 + 4 * HiWnP(2, KMI)) - Lo95xy(3 + 4 * HiWnP(2, KMI))) / (Lo95xy(4 * HiWnP(2, KMI)) - Lo95xy(2 + 4 * HiWnP(2, KMI)) + 0.00000000000000000001)
                                Jyt = Lo95xy(1 + 4 * HiWnP(2, KMI)) + 42 - JyP * (Lo95xy(4 * HiWnP(2, KMI)) + 142)
                                Tem = JyP * dXcd + Jyt
                                ' The vertical gap is tested first; if it fails, the horizontal
                                ' gap at the press y is tried. Either success fills Line2, LB5,
                                ' the clipboard, SelFed and Label5(199) the same way.
                                If dycd + Ypc * (3 + Yzure) > Tem And dycd - Ypc * (3 + Yzure) < Tem Then
                                    Line2.Visible = True
                                    Line2.X1 = (Lo95xy(4 * HiWnP(2, KMI)) + 142 - Xmin) / Xpc - Xzure
                                    Line2.X2 = (Lo95xy(2 + 4 * HiWnP(2, KMI)) + 142 - Xmin) / Xpc - Xzure
                                    Line2.Y1 = (YMax - Lo95xy(1 + 4 * HiWnP(2, KMI)) - 42) / Ypc + Yzure
                                    Line2.Y2 = (YMax - Lo95xy(3 + 4 * HiWnP(2, KMI)) - 42) / Ypc + Yzure
                                    ' The text adds Lo95Sz plus 1900 and Lo95Sk plus 36526
                                    ' formatted as a date. SelFed is still read from FedNo with
                                    ' the same HiWnP index.
                                    LB5.Text = DentyuNo(Lo95xy(4 * HiWnP(2, KMI)) + 142, Lo95xy(1 + 4 * HiWnP(2, KMI)) + 42) & "⇔" & DentyuNo(Lo95xy(2 + 4 * HiWnP(2, KMI)) + 142, Lo95xy(3 + 4 * HiWnP(2, KMI)) + 42) & "太さ95:F" & Lo95Fn(HiWnP(2, KMI)) & ":" & CInt(Lo95Kei(HiWnP(2, KMI))) & "m:製造" & Lo95Sz(HiWnP(2, KMI)) + 1900 & ":施工" & VB6.Format(Lo95Sk(HiWnP(2, KMI)) + 36526, "YYYY/MM/DD")
                                    Line2_Vew()
                                    My.Computer.Clipboard.Clear()
                                    My.Computer.Clipboard.SetText(LB5.Text)
                                    SelFed = FedNo(HiWnP(2, KMI))
                                    Label5(199).Top = Y + 5
                                    Label5(199).Left = X + 5
                                    Label5(199).Text = LB5.Text
                                    Label5(199).Visible = True
                                    Exit For
                                Else
                                    If JyP <> 0.0 Then
                                        dx2 = (dycd - Jyt) / JyP
                                    Else
                                        dx2 = dXcd + Xpc * Xzure
                                    End If
                                    If dXcd + Xpc * (3 - Xzure) > dx2 And dXcd - Xpc * (3 - Xzure) < dx2 Then
                                        Line2.Visible = True
                                        Line2.X1 = (Lo95xy(4 * HiWnP(2, KMI)) + 142 - Xmin) / Xpc - Xzure
                                        Line2.X2 = (Lo95xy(2 + 4 * HiWnP(2, KMI)) + 142 - Xmin) / Xpc - Xzure
                                        Line2.Y1 = (YMax - Lo95xy(1 + 4 * HiWnP(2, KMI)) - 42) / Ypc + Yzure
                                        Line2.Y2 = (YMax - Lo95xy(3 + 4 * HiWnP(2, KMI)) - 42) / Ypc + Yzure
                                        LB5.Text = DentyuNo(Lo95xy(4 * HiWnP(2, KMI)) + 142, Lo95xy(1 + 4 * HiWnP(2, KMI)) + 42) & "⇔" & DentyuNo(Lo95xy(2 + 4 * HiWnP(2, KMI)) + 142, Lo95xy(3 + 4 * HiWnP(2, KMI)) + 42) & "太さ95:F" & Lo95Fn(HiWnP(2, KMI)) & ":" & CInt(Lo95Kei(HiWnP(2, KMI))) & "m:製造" & Lo95Sz(HiWnP(2, KMI)) + 1900 & ":施工" & VB6.Format(Lo95Sk(HiWnP(2, KMI)) + 36526, "YYYY/MM/DD")
                                        Line2_Vew()
                                        My.Computer.Clipboard.Clear()
                                        My.Computer.Clipboard.SetText(LB5.Text)
                                        SelFed = FedNo(HiWnP(2, KMI))
                                        Label5(199).Top = Y + 5
                                        Label5(199).Left = X + 5
                                        Label5(199).Text = LB5.Text
                                        Label5(199).Visible = True
                                        Exit For
                                    End If
                                End If
                            End If
                        Next KMI
                    Else
                        ' SQToolStripMenuItem1 runs the same first-match search over Lo200xy and
                        ' its Lo200 fields. If both SQ items are checked, only the Lo95 search
                        ' runs.
                        If HiWN > 0 And LB3.Text = "" And SQToolStripMenuItem1.Checked Then
                            For KMI = 0 To HiWN
                                If HiZure(KMI) > 0 Then
                                    Yzure = HiZure(KMI)
                                    Xzure = 0
                                Else
                                    If HiZure(KMI) < 0 Then
                                        Xzure = HiZure(KMI)
                                        Yzure = 0
                                    Else
                                        Yzure = 0
                                        Xzure = 0
                                    End If
                                End If
                                If Lo200xy(4 * HiWnP(2, KMI)) < Lo200xy(2 + 4 * HiWnP(2, KMI)) Then
                                    Xrng(0) = Lo200xy(4 * HiWnP(2, KMI))
                                    Xrng(1) = Lo200xy(2 + 4 * HiWnP(2, KMI))
                                Else
                                    Xrng(1) = Lo200xy(4 * HiWnP(2, KMI))
                                    Xrng(0) = Lo200xy(2 + 4 * HiWnP(2, KMI))
                                End If
                                If Lo200xy(1 + 4 * HiWnP(2, KMI)) < Lo200xy(3 + 4 * HiWnP(2, KMI)) Then
                                    Yrng(0) = Lo200xy(1 + 4 * HiWnP(2, KMI))
                                    Yrng(1) = Lo200xy(3 + 4 * HiWnP(2, KMI))
                                Else
                                    Yrng(1) = Lo200xy(1 + 4 * HiWnP(2, KMI))
                                    Yrng(0) = Lo200xy(3 + 4 * HiWnP(2, KMI))
                                End If
                                If dXcd + Xpc * (3 - Xzure) > Xrng(0) + 142 And dXcd - Xpc * (3 - Xzure) < Xrng(1) + 142 And dycd + Ypc * (3 + Yzure) > Yrng(0) + 42 And dycd - Ypc * (3 + Yzure) < Yrng(1) + 42 Then
                                    JyP = (Lo200xy(1 + 4 * HiWnP(2, KMI)) - Lo200xy(3 + 4 * HiWnP(2, KMI))) / (Lo200xy(4 * HiWnP(2, KMI)) - Lo200xy(2 + 4 * HiWnP(2, KMI)) + 0.00000000000000000001)
                                    Jyt = Lo200xy(1 + 4 * HiWnP(2, KMI)) + 42 - JyP * (Lo200xy(4 * HiWnP(2, KMI)) + 142)
                                    Tem = JyP * dXcd + Jyt
                                    If dycd + Ypc * (3 + Yzure) > Tem And dycd - Ypc * (3 + Yzure) < Tem Then
                                        Line2.Visible = True
                                        Line2.X1 = (Lo200xy(4 * HiWnP(2, KMI)) + 142 - Xmin) / Xpc - Xzure
                                        Line2.X2 = (Lo200xy(2 + 4 * HiWnP(2, KMI)) + 142 - Xmin) / Xpc - Xzure
                                        Line2.Y1 = (YMax - Lo200xy(1 + 4 * HiWnP(2, KMI)) - 42) / Ypc + Yzure
                                        Line2.Y2 = (YMax - Lo200xy(3 + 4 * HiWnP(2, KMI)) - 42) / Ypc + Yzure
                                        LB5.Text = DentyuNo(Lo200xy(4 * HiWnP(2, KMI)) + 142, Lo200xy(1 + 4 * HiWnP(2, KMI)) + 42) & "⇔" & DentyuNo(Lo200xy(2 + 4 * HiWnP(2, KMI)) + 142, Lo200xy(3 + 4 * HiWnP(2, KMI)) + 42) & "太さ200:F" & Lo200Fn(HiWnP(2, KMI)) & ":" & CInt(Lo200Kei(HiWnP(2, KMI))) & "m:製造" & Lo200Sz(HiWnP(2, KMI)) + 1900 & ":施工" & VB6.Format(Lo200Sk(HiWnP(2, KMI)) + 36526, "YYYY/MM/DD")
                                        Line2_Vew()
                                        My.Computer.Clipboard.Clear()
                                        My.Computer.Clipboard.SetText(LB5.Text)
                                        SelFed = FedNo(HiWnP(2, KMI))
                                        Label5(199).Top = Y + 5
                                        Label5(199).Left = X + 5
                                        Label5(199).Text = LB5.Text
                                        Label5(199).Visible = True
                                        Exit For
                                    Else
                                        If JyP <> 0.0 Then
                                            dx2 = (dycd - Jyt) / JyP
                                        Else
                                            dx2 = dXcd + Xpc * Xzure
                                        End If
                                        If dXcd + Xpc * (3 - Xzure) > dx2 And dXcd - Xpc * (3 - Xzure) < dx2 Then
                                            Line2.Visible = True
                                            Line2.X1 = (Lo200xy(4 * HiWnP(2, KMI)) + 142 - Xmin) / Xpc - Xzure
                                            Line2.X2 = (Lo200xy(2 + 4 * HiWnP(2, KMI)) + 142 - Xmin) / Xpc - Xzure
                                            Line2.Y1 = (YMax - Lo200xy(1 + 4 * HiWnP(2, KMI)) - 42) / Ypc + Yzure
                                            Line2.Y2 = (YMax - Lo200xy(3 + 4 * HiWnP(2, KMI)) - 42) / Ypc + Yzure
                                            LB5.Text = DentyuNo(Lo200xy(4 * HiWnP(2, KMI)) + 142, Lo200xy(1 + 4 * HiWnP(2, KMI)) + 42) & "⇔" & DentyuNo(Lo200xy(2 + 4 * HiWnP(2, KMI)) + 142, Lo200xy(3 + 4 * HiWnP(2, KMI)) + 42) & "太さ200:F" & Lo200Fn(HiWnP(2, KMI)) & ":" & CInt(Lo200Kei(HiWnP(2, KMI))) & "m:製造" & Lo200Sz(HiWnP(2, KMI)) + 1900 & ":施工" & VB6.Format(Lo200Sk(HiWnP(2, KMI)) + 36526, "YYYY/MM/DD")
                                            Line2_Vew()
                                            My.Computer.Clipboard.Clear()
                                            My.Computer.Clipboard.SetText(LB5.Text)
                                            SelFed = FedNo(HiWnP(2, KMI))
                                            Label5(199).Top = Y + 5
                                            Label5(199).Left = X + 5
                                            Label5(199).Text = LB5.Text
                                            Label5(199).Visible = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next KMI
                        End If
                    End If
                End If
                ' The LoWN search runs only if no earlier block made Line2 visible, LB3 is empty,
                ' and HiLo or ToolStripMenuItem2 is checked. It uses a 5-pixel box and 6-pixel
                ' line tolerance and keeps the nearest candidate, as the HiWN search does; LoWnP
                ' entries are used without Math.Abs.
                If LoWN > 0 And LB3.Text = "" And (HiLo.Checked Or ToolStripMenuItem2.Checked) And Line2.Visible = False Then
                    Iminn = 100
                    IMI = -1
                    For KMI = 0 To LoWN
                        Xcd(0) = 座標補正.Zdx(Ycd(0), LoWnP(0, KMI))
                        Xcd(1) = 座標補正.Zdx(Ycd(1), LoWnP(1, KMI))
                        If Loxy(4 * LoWnP(2, KMI)) + Xcd(0) < Loxy(2 + 4 * LoWnP(2, KMI)) + Xcd(1) Then
                            Xrng(0) = Loxy(4 * LoWnP(2, KMI)) + Xcd(0)
                            Xrng(1) = Loxy(2 + 4 * LoWnP(2, KMI)) + Xcd(1)
                        Else
                            Xrng(1) = Loxy(4 * LoWnP(2, KMI)) + Xcd(0)
                            Xrng(0) = Loxy(2 + 4 * LoWnP(2, KMI)) + Xcd(1)
                        End If
                        If Loxy(1 + 4 * LoWnP(2, KMI)) + Ycd(0) < Loxy(3 + 4 * LoWnP(2, KMI)) + Ycd(1) Then
                            Yrng(0) = Loxy(1 + 4 * LoWnP(2, KMI)) + Ycd(0)
                            Yrng(1) = Loxy(3 + 4 * LoWnP(2, KMI)) + Ycd(1)
                        Else
                            Yrng(1) = Loxy(1 + 4 * LoWnP(2, KMI)) + Ycd(0)
                            Yrng(0) = Loxy(3 + 4 * LoWnP(2, KMI)) + Ycd(1)
                        End If
                        If dXcd + Xpc * (5 - Xzure) > Xrng(0) + 142 And dXcd - Xpc * (5 - Xzure) < Xrng(1) + 142 And dycd + Ypc * (5 + Yzure) > Yrng(0) + 42 And dycd - Ypc * (5 + Yzure) < Yrng(1) + 42 Then
                            JyP = (Loxy(1 + 4 * LoWnP(2, KMI)) + Ycd(0) - (Loxy(3 + 4 * LoWnP(2, KMI)) + Ycd(1))) / (Loxy(4 * LoWnP(2, KMI)) + Xcd(0) - (Loxy(2 + 4 * LoWnP(2, KMI)) + Xcd(1)) + 0.00000000000000000001)
                            Jyt = Loxy(1 + 4 * LoWnP(2, KMI)) + Ycd(0) + 42 - JyP * (Loxy(4 * LoWnP(2, KMI)) + Xcd(0) + 142)
                            Tem = JyP * dXcd + Jyt
                            If dycd + Ypc * (6 + Yzure) > Tem And dycd - Ypc * (6 + Yzure) < Tem Then
                                If Iminn > Math.Abs(dycd - Tem) Then
                                    Iminn = Math.Abs(dycd - Tem)
                                    IMI = KMI
                                End If
                            End If
                            If JyP <> 0.0 Then
                                dx2 = (dycd - Jyt) / JyP
                            Else
                                dx2 = dXcd + Xpc * Xzure
                            End If
                            If dXcd + Xpc * (6 + Xzure) > dx2 And dXcd - Xpc * (6 + Xzure) < dx2 Then
                                If Iminn > Math.Abs(dXcd - dx2) Then
                                    Iminn = Math.Abs(dXcd - dx2)
                                    IMI = KMI
                                End If
                            End If
                        End If
                    Next KMI
                    If IMI >= 0 Then
                        ' With Hih checked and ToolStripMenuItem2 unchecked, the picked segment's
                        ' Line2 is moved 2 pixels off its path. It moves up (Yzure=-2) when its
                        ' pixel run is at least its pixel rise, otherwise left (Xzure=2). Example:
                        ' a run of 30 pixels and a rise of 10 moves it up.
                        If Hih.Checked = False Or ToolStripMenuItem2.Checked Then
                            Xzure = 0
                            Yzure = 0
                        Else
                            If Math.Abs((Loxy(4 * LoWnP(2, IMI)) + Xcd(0) - (Loxy(2 + 4 * LoWnP(2, IMI)) + Xcd(1))) / Xpc) >= Math.Abs((Loxy(1 + 4 * LoWnP(2, IMI)) + Ycd(0) - (Loxy(3 + 4 * LoWnP(2, IMI)) + Ycd(1))) / Ypc) Then
                                Xzure = 0
                                Yzure = -2
                            Else
                                Xzure = 2
                                Yzure = 0
                            End If
                        End If
                        ' Xcd(0..1) are recomputed for the winning segment before Line2 is placed.
                        Xcd(0) = 座標補正.Zdx(Ycd(0), LoWnP(0, IMI))
                        Xcd(1) = 座標補正.Zdx(Ycd(1), LoWnP(1, IMI))
                        Line2.Visible = True
                        Line2.X1 = (Loxy(4 * LoWnP(2, IMI)) + Xcd(0) + 142 - Xmin) / Xpc - Xzure
                        Line2.X2 = (Loxy(2 + 4 * LoWnP(2, IMI)) + Xcd(1) + 142 - Xmin) / Xpc - Xzure
                        Line2.Y1 = (YMax - (Loxy(1 + 4 * LoWnP(2, IMI)) + Ycd(0)) - 42) / Ypc + Yzure
                        Line2.Y2 = (YMax - (Loxy(3 + 4 * LoWnP(2, IMI)) + Ycd(1)) - 42) / Ypc + Yzure
                        Dim Ikyori As Integer
                        ' This is the same decimetre length formula as the HiWN path, here
                        ' including the Zdx/Ycd shifts.
                        Ikyori = Math.Sqrt((Loxy(1 + 4 * LoWnP(2, IMI)) + Ycd(0) - (Loxy(3 + 4 * LoWnP(2, IMI)) + Ycd(1))) ^ 2 + ((Loxy(4 * LoWnP(2, IMI)) + Xcd(0) - (Loxy(2 + 4 * LoWnP(2, IMI)) + Xcd(1))) * Math.Cos((Loxy(3 + 4 * LoWnP(2, IMI)) + 42) * 3.141592 / 180)) ^ 2) * 100000000 / 90
                        ' LoSiz packs two figures. Its low 12 bits divided by 10 give the 太さ
                        ' figure and its last decimal digit the 方式 figure. Example: LoSiz=385
                        ' gives 38 and 5.
                        LB5.Text = DentyuNo(Loxy(4 * LoWnP(2, IMI)) + 142, Loxy(1 + 4 * LoWnP(2, IMI)) + 42) & "⇔" & DentyuNo(Loxy(2 + 4 * LoWnP(2, IMI)) + 142, Loxy(3 + 4 * LoWnP(2, IMI)) + 42) & "太さ" & Math.Abs(LoSiz(LoWnP(2, IMI)) And 4095) \ 10 & ":方式" & Math.Abs(LoSiz(LoWnP(2, IMI))) Mod 10 & VB6.Format((Ikyori) / 10, "(##.0m)")
                        Label5(199).Top = Y + 5
                        Label5(199).Left = X + 5
                        Label5(199).Text = LB5.Text
                        Label5(199).Visible = True
                        Label5(199).Tag = LoWnP(2, IMI)
                        Line2_Vew()
                        ' While TextBox17 or TextBox18 has focus, the end nearer the press, by
                        ' plain map distance, is written into it as a DentyuNo label. Focus then
                        ' moves from TextBox17 to TextBox18, or from TextBox18 to Button26, which
                        ' is enabled.
                        If TextBox17.Focused Then
                            If Math.Sqrt((Loxy(1 + 4 * LoWnP(2, IMI)) + Ycd(0) + 42 - dycd) ^ 2 + (Loxy(0 + 4 * LoWnP(2, IMI)) + Xcd(0) + 142 - dXcd) ^ 2) < Math.Sqrt((Loxy(3 + 4 * LoWnP(2, IMI)) + Ycd(1) + 42 - dycd) ^ 2 + (Loxy(2 + 4 * LoWnP(2, IMI)) + Xcd(1) + 142 - dXcd) ^ 2) Then
                                TextBox17.Text = DentyuNo(Loxy(4 * LoWnP(2, IMI)) + 142, Loxy(1 + 4 * LoWnP(2, IMI)) + 42)
                            Else
                                TextBox17.Text = DentyuNo(Loxy(2 + 4 * LoWnP(2, IMI)) + 142, Loxy(3 + 4 * LoWnP(2, IMI)) + 42)
                            End If
                            TextBox18.Focus()
                        Else
                            If TextBox18.Focused Then
                                If Math.Sqrt((Loxy(1 + 4 * LoWnP(2, IMI)) + Ycd(0) + 42 - dycd) ^ 2 + (Loxy(0 + 4 * LoWnP(2, IMI)) + Xcd(0) + 142 - dXcd) ^ 2) < Math.Sqrt((Loxy(3 + 4 * LoWnP(2, IMI)) + Ycd(1) + 42 - dycd) ^ 2 + (Loxy(2 + 4 * LoWnP(2, IMI)) + Xcd(1) + 142 - dXcd) ^ 2) Then
                                    TextBox18.Text = DentyuNo(Loxy(4 * LoWnP(2, IMI)) + 142, Loxy(1 + 4 * LoWnP(2, IMI)) + 42)
                                Else
                                    TextBox18.Text = DentyuNo(Loxy(2 + 4 * LoWnP(2, IMI)) + 142, Loxy(3 + 4 * LoWnP(2, IMI)) + 42)
                                End If
                                Button26.Focus()
                                Button26.Enabled = True
                            End If
                        End If
                    End If
                End If
                ' When the tooltip equals 送電線名(0) and 送電線名(1) joined by a space and SouRot is
                ' checked, a press with RadioButton1 on fills SoRutL1 and switches to
                ' RadioButton2, so the next such press fills SoRutL2. Each label's Tag copies
                ' LB3.Tag.
                If Me.ToolTip1.GetToolTip(Picture1) = 送電線名(0) & " " & 送電線名(1) And SouRot.Checked Then
                    If RadioButton1.Checked Then
                        SoRutL1.Text = 送電線名(0) & " " & 送電線名(1)
                        RadioButton2.Checked = True
                        SoRutL1.Tag = LB3.Tag
                    Else
                        SoRutL2.Text = 送電線名(0) & " " & 送電線名(1)
                        SoRutL2.Tag = LB3.Tag
                    End If
                    ' InStr returning 1 means a prefix match, so Button15 is enabled only when
                    ' both labels begin with 送電線名(0).
                    If InStr(SoRutL1.Text, 送電線名(0)) = 1 And InStr(SoRutL2.Text, 送電線名(0)) = 1 Then
                        Button15.Enabled = True
                        Button15.Tag = 送電線名(0)
                    End If
                End If
            Else
                ' A right press within 7 pixels of a HiMH point shows PictureBox8 at the press
                ' with マンホール情報表示's output and the index in its Tag. It then returns at once, so
                ' only Line2's second point moves.
                If Keys = 2 Then
                    If HiMHn > 0 Then
                        For MI = 0 To HiMHn
                            If dXcd + Xpc * 7 > MH(HiMH(MI)).X + 142 And dXcd - Xpc * 7 < MH(HiMH(MI)).X + 142 And dycd + Ypc * 7 > MH(HiMH(MI)).Y + 42 And dycd - Ypc * 7 < MH(HiMH(MI)).Y + 42 Then
                                PictureBox8.Image = Nothing
                                PictureBox8.Top = Y
                                PictureBox8.Left = X
                                PictureBox8.Visible = True
                                マンホール情報表示(AutoGraphics(PictureBox8), 0, 0, HiMH(MI))
                                PictureBox8.Tag = HiMH(MI)
                                AutoGraphics(PictureBox8).Dispose()
                                Line2.X2 = X
                                Line2.Y2 = Y
                                Exit Sub
                            End If
                        Next MI
                    End If
                    ' With no point hit, Mx/My_Renamed and a zero-length Line2 mark the press, and
                    ' x2,y2 repeat the dXcd/dycd conversion.
                    Mx = X
                    My_Renamed = Y
                    Line2.X1 = X
                    Line2.X2 = X
                    Line2.Y1 = Y
                    Line2.Y2 = Y
                    x2 = XE + (X - MapSizX / 2) * Xpc
                    y2 = YN - (Y - MapSizY / 2) * Ypc
                    ' The clipboard is emptied first; the Ctrl branch copies nothing, so it leaves
                    ' the clipboard empty.
                    My.Computer.Clipboard.Clear()
                    If Shifts = 1 And Me.ToolTip1.GetToolTip(Picture1) <> "" Then
                        ' Shift+right with a tooltip copies characters 1-6 and 8-13 of LB2.Text,
                        ' dropping the seventh.
                        My.Computer.Clipboard.SetText(Mid(LB2.Text, 1, 6) & Mid(LB2.Text, 8, 6))
                    Else
                        If Shifts = 2 And Me.ToolTip1.GetToolTip(Picture1) <> "" Then
                            ' Ctrl+right with a tooltip enters a folder under HosyuDir. Myer2
                            ' counts the ChDir levels that succeeded, so HHH knows which folders
                            ' are missing.
                            On Error GoTo HHH
                            Myer2 = 0
                            ChDir(HosyuDir)
                            Myer2 = 1
                            If Me.ToolTip1.GetToolTip(Picture1) = 送電線名(0) & " " & 送電線名(1) Then
                                送電線名(2) = Trim(送電線名(0))
                                ' In the 送電線名 case the levels are HosyuDir plus 送電線名(2), then its
                                ' 送電線名(1) subfolder. ExTimer.Tag receives the final path before
                                ' ExTimer starts.
                                ChDir(HosyuDir & 送電線名(2))
                                Myer2 = 2
                                ChDir(HosyuDir & "\" & 送電線名(2) & "\" & 送電線名(1))
                                ExTimer.Tag = HosyuDir & 送電線名(2) & "\" & 送電線名(1)
                            Else
                                ' Otherwise the levels come from LB2.Text: characters 1-4, then
                                ' 5-6, then 8-13. Example: "ABCDEF-GHIJKL" gives ABCD, then
                                ' ABCD\EF, then ABCD\EF\GHIJKL.
                                ChDir(HosyuDir & Mid(LB2.Text, 1, 4))
                                Myer2 = 2
                                ChDir(HosyuDir + Mid(LB2.Text, 1, 4) & "\" & Mid(LB2.Text, 5, 2))
                                Myer2 = 3
                                ChDir(HosyuDir + Mid(LB2.Text, 1, 4) & "\" & Mid(LB2.Text, 5, 2) & "\" & Mid(LB2.Text, 8, 6))
                                ExTimer.Tag = HosyuDir + Mid(LB2.Text, 1, 4) & "\" & Mid(LB2.Text, 5, 2) & "\" & Mid(LB2.Text, 8, 6)
                            End If
                            ExTimer.Enabled = True
                        Else
                            ' Any other right press copies y2, x2 and the D_Gps-shifted values,
                            ' tab separated with y first. X and Y are reused for the shifted
                            ' values, and errors are ignored until On Error GoTo 0.
                            On Error Resume Next
                            X = x2 + D_Gps(0)
                            Y = y2 + D_Gps(1)
                            My.Computer.Clipboard.SetText(y2 & vbTab & x2 & vbTab & Y & vbTab & X)
                            On Error GoTo 0
                        End If
                    End If
                Else
                    ' Middle or combined button presses stop here.
                    Exit Sub
                End If
            End If
            ' After a left press, or a right press that did not return early, Shape1 is redrawn if
            ' visible and Picture1 is repainted.
            If Shape1(0).Visible Then
                Shape1_Vew()
            End If
            Picture1.Refresh()
        End If
        ' Exit Sub keeps normal flow out of the HHH handler.
        Exit Sub
HHH:
        ' Error 75 (path/file access) before any ChDir succeeded means HosyuDir itself cannot be
        ' entered. The user is told and nothing is retried.
        If Err.Number = 75 And Myer2 = 0 Then
            MyBox = MsgBox("保守情報登録バス名が無効です。", MsgBoxStyle.OkOnly, "保守情報ディレクトリー確認")
        Else
            ' For error 76 (path not found) the user may create the missing folders. Myer2 selects
            ' the first level to create, and Resume reruns the ChDir that failed.
            If Err.Number = 76 Then
                MyBox = MsgBox("ディレクトリーがありません。作りますか？", MsgBoxStyle.YesNo, "保守情報ディレクトリー確認")
                If MyBox = MsgBoxResult.No Then Exit Sub
                ' The 送電線名 path has two levels below HosyuDir; a Myer2 of 2 creates only the last.
                If Me.ToolTip1.GetToolTip(Picture1) = 送電線名(0) & " " & 送電線名(1) Then
                    If Myer2 = 0 Then
                        MkDir(HosyuDir)
                        MkDir(HosyuDir & 送電線名(2))
                        MkDir(HosyuDir & 送電線名(2) & "\" & 送電線名(1))
                    Else
                        If Myer2 = 1 Then
                            MkDir(HosyuDir & 送電線名(2))
                            MkDir(HosyuDir & 送電線名(2) & "\" & 送電線名(1))
                        Else
                            If Myer2 = 2 Then
                                MkDir(HosyuDir & 送電線名(2) & "\" & 送電線名(1))
                            End If
                        End If
                    End If
                    ' Resume returns to the failed ChDir now that its folder exists. An error from
                    ' MkDir inside the active handler is not caught by HHH again and goes to the
                    ' caller.
                    Resume
                End If
                ' The LB2-based path has three levels below HosyuDir; creation starts at the level
                ' Myer2 marks as missing.
                If Myer2 = 0 Then
                    MkDir(HosyuDir)
                    MkDir(HosyuDir + Mid(LB2.Text, 1, 4))
                    MkDir(HosyuDir + Mid(LB2.Text, 1, 4) & "\" & Mid(LB2.Text, 5, 2))
                    MkDir(HosyuDir + Mid(LB2.Text, 1, 4) & "\" & Mid(LB2.Text, 5, 2) & "\" & Mid(LB2.Text, 8, 6))
                Else
                    If Myer2 = 1 Then
                        MkDir(HosyuDir + Mid(LB2.Text, 1, 4))
                        MkDir(HosyuDir + Mid(LB2.Text, 1, 4) & "\" & Mid(LB2.Text, 5, 2))
                        MkDir(HosyuDir + Mid(LB2.Text, 1, 4) & "\" & Mid(LB2.Text, 5, 2) & "\" & Mid(LB2.Text, 8, 6))
                    Else
                        If Myer2 = 2 Then
                            MkDir(HosyuDir + Mid(LB2.Text, 1, 4) & "\" & Mid(LB2.Text, 5, 2))
                            MkDir(HosyuDir + Mid(LB2.Text, 1, 4) & "\" & Mid(LB2.Text, 5, 2) & "\" & Mid(LB2.Text, 8, 6))
                        Else
                            If Myer2 = 3 Then
                                MkDir(HosyuDir + Mid(LB2.Text, 1, 4) & "\" & Mid(LB2.Text, 5, 2) & "\" & Mid(LB2.Text, 8, 6))
                            End If
                        End If
                    End If
                End If
                Resume
            End If
            ' Any other error is not reported by a message; Label5(198) is shown only if
            ' 任意文字表示ToolStripMenuItem is checked.
            If Me.任意文字表示ToolStripMenuItem.Checked Then
                Label5(198).Visible = True
            End If
        End If
    End Sub

End Class
