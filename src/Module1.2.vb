' Draws point records and polylines onto Form2's picture box and fills Form1's grid, all from
' shared module state. The drawing routines map coordinates to pixels the same way: subtract the
' window's western edge and divide by Xpc for x, and subtract from the northern edge and divide by
' Ypc for y, so pixel y grows southward. XE, YN, MapSizX, MapSizY, Xpc and Ypc set the window.
' RaiPR colours and marks records from ScEnd up to a limit, and GrHyouge_OL lists at most the
' latest 16001 RaiDt records. Soudensen draws the Dt polylines with optional markers and labels
' plus SSDt circles, recording the drawn indices in SoGrN and SSGrN.
Imports Microsoft.VisualBasic.Compatibility

Partial Module Module1

    ''' <summary>
    ''' Draws one marker per record inside the window, either from 楕円新LLs.UALF_Rai or from RaiDt,
    ''' choosing a colour index 0..7 from the checked GColor mode and mapping it through NoC to a
    ''' QBColor.
    ''' </summary>
    Public Sub RaiPR(ByRef Index As Short)
        ' NoC maps colour index 0..7 to QBColor numbers 12, 13, 14, 11, 10, 9, 8, 7, so index 7
        ' always gets QBColor 7.
        Dim NoC(7) As Short, RakuTuki() As Date = New Date(1) {}
        Dim Xk As Single
        Dim Yk As Single, i As Integer
        Dim iro As Integer, y As Single, ma As Single
        Dim ms As Date, Yx As Single, Yc As Single, Xn As Single, YM As Single
        Dim Giv As Graphics, msgbuf As Integer
        Dim yp As Pen, kaikaku As Short, Yoi As Integer

        If Form2.NoRai.Checked Then Exit Sub
        For i = 0 To 2
            NoC(i) = 12 + i
        Next
        For i = 3 To 7
            NoC(i) = 14 - i
        Next
        ' Labels 0..PLN are hidden and PLN is reset, so the next call only hides labels 0..0
        ' unless other code raises PLN.
        For i = 0 To PLN
            Form2.Label5(i).Visible = False
        Next
        PLN = 0
        Giv = Form2.AutoGraphics(Form2.Picture1)
        ' Xn/Yk are the east and west edges and YM/Yx the north and south edges, each half the
        ' pixel size times the scale away from the centre XE, YN.
        Xn = XE + MapSizX / 2 * Xpc
        Yk = XE - MapSizX / 2 * Xpc
        YM = YN + MapSizY / 2 * Ypc
        Yx = YN - MapSizY / 2 * Ypc

        ' Giv is disposed before this early exit because it was already created above.
        If RaiN < 0 Or MCont = -1 Then Giv.Dispose() : Exit Sub
        kaikaku = 2
        If Form2.Check3.CheckState = CheckState.Checked Then
            ' In scroll mode the scroll value is scaled to cover large counts: with RaiN = 70000,
            ' Int(70000/32763)+1 = 3, so a scroll value of 10000 gives Yoi = 30000, then capped at
            ' RaiN.
            Yoi = Form2.HScroll1.Value * (Int(RaiN / 32763) + 1)
            ms = ScrollTime
            If Yoi > RaiN Then Yoi = RaiN
            Form2.UALF_Men.Checked = False
        Else
            ' Outside scroll mode every record up to RaiN is drawn, timed against the current
            ' clock, and ScEnd restarts at 0.
            Yoi = RaiN
            ms = Now()
            ScEnd = 0
        End If
        If Form2.GColor(3).Checked = True Then
            ' If the date/time text cannot be parsed, RaMsg shows a message and Resume Next
            ' continues with the line after the failing one.
            On Error GoTo RaMsg
            RakuTuki(1) = CDate(Form2.Text4(0).Text + " " + Form2.Text4(1).Text)
            On Error GoTo 0
            ' Text5 is in seconds and OA dates are in days, so dividing by 86400 gives a window of
            ' ±Text5 seconds, e.g. 30 gives ±30/86400 day.
            RakuTuki(0) = Date.FromOADate(RakuTuki(1).ToOADate - Val(Form2.Text5.Text) / 86400)
            RakuTuki(1) = Date.FromOADate(RakuTuki(1).ToOADate + Val(Form2.Text5.Text) / 86400)
        End If
        If Form2.UALF_Men.Checked Then
            ' The loop starts at ScEnd, so records skipped in an earlier scroll-mode call are not
            ' redrawn.
            For i = ScEnd To Yoi
                If Not Form2.C_Rai.Checked And 楕円新LLs.UALF_Rai(i).Hoden Mod 2 = 1 Then Continue For
                JGS(楕円新LLs.UALF_Rai(i).N, 楕円新LLs.UALF_Rai(i).E, Yc, Xk)
                ' Only points strictly inside the window are drawn; y counts pixels from the west
                ' edge and ma pixels down from the north edge.
                If Xk < Xn And Yc < YM And Xk > Yk And Yc > Yx Then
                    y = (Xk - Yk) / Xpc
                    ma = (YM - Yc) / Ypc
                    If Form2.GColor(3).Checked = True Then
                        If (CDeW(楕円新LLs.UALF_Rai(i).DeTm)) >= RakuTuki(0) And (CDeW(楕円新LLs.UALF_Rai(i).DeTm)) <= RakuTuki(1) Then
                            iro = 0
                        Else
                            iro = 7
                        End If
                    Else
                        If (Kako = 1 And Form2.Check3.CheckState = CheckState.Unchecked) Or Form2.GColor(2).Checked = True Then
                            If 楕円新LLs.UALF_Rai(i).I > 0 Then
                                iro = 0
                            Else
                                iro = 5
                            End If
                            ScEnd = i
                        Else
                            If Form2.GColor(1).Checked = True Then
                                ' Age in days times 48 gives half-hour steps: a record 90 minutes
                                ' older than ms gives 0.0625 × 48 = 3, while the hourly mode below
                                ' gives 1.
                                iro = Int((ms.ToOADate - (CDeW(楕円新LLs.UALF_Rai(i).DeTm)).ToOADate) * 48)
                            ElseIf Form2.GColor(0).Checked = True Then
                                iro = Int((ms.ToOADate - (CDeW(楕円新LLs.UALF_Rai(i).DeTm)).ToOADate) * 24)
                            ElseIf Form2.GColor(4).Checked = True Then
                                ' Buckets of |I|: 1..30 give 0..2, 31..50 give 3, 51..100 give 4,
                                ' larger give 5, then reversed; e.g. I = -45 gives 4, then 3, then
                                ' iro 2.
                                iro = (Math.Abs(楕円新LLs.UALF_Rai(i).I) - 1) \ 10
                                ' Nested single-line Ifs: each Else If only runs when the earlier
                                ' tests fail.
                                If iro = 3 Or iro = 4 Then iro = 3 Else If iro > 4 And iro < 10 Then iro = 4 Else If iro > 9 Then iro = 5
                                iro = 5 - iro
                            ElseIf Form2.GColor(5).Checked = True Then
                                ' Same reversed bucketing on |mQ(i)|/100, except the 4 bucket ends
                                ' at 10 inclusive.
                                iro = Int(Math.Abs(楕円新LLs.mQ(i)) / 100)
                                If iro = 3 Or iro = 4 Then iro = 3 Else If iro > 4 And iro <= 10 Then iro = 4 Else If iro > 10 Then iro = 5
                                iro = 5 - iro
                            ElseIf Form2.GColor(6).Checked = True Then
                                iro = 5 - (楕円新LLs.UALF_Rai(i).Hakei(0) + 楕円新LLs.UALF_Rai(i).Hakei(1)) \ 100
                            End If
                        End If
                    End If
                    ' In a single-line If the colon-joined statement is part of the Then clause,
                    ' so ScEnd only advances when the index is clamped to 7.
                    If iro > 6 Then iro = 7 : If ScEnd < i Then ScEnd = i
                    ' After both clamps iro is 0..7, a valid NoC index.
                    If iro < 0 Then iro = 0
                    ' Records whose T byte equals &HFF additionally get a circle drawn with a
                    ' 1-pixel width.
                    If RaiDt(i).T = &HFFS Then
                        kaikaku = 1
                        Form2.Pic1_Cir(Giv, y, ma, kaikaku, 2, QBColor(NoC(iro)))
                    Else
                        If 楕円新LLs.UALF_Rai(i).Hoden Mod 2 = 1 Then
                            kaikaku = 1
                        Else
                            kaikaku = 2
                        End If
                    End If
                    yp = New Pen(ColorTranslator.FromOle(QBColor(NoC(iro))), kaikaku)
                    If 楕円新LLs.UALF_Rai(i).I > 0 Then
                        Giv.DrawLine(yp, y, ma + 6, y, ma - 6)
                        Giv.DrawLine(yp, y + 6, ma, y - 6, ma)
                    Else
                        Giv.DrawLine(yp, y + 5, ma + 5, y - 6, ma - 6)
                        Giv.DrawLine(yp, y + 5, ma - 5, y - 6, ma + 5)
                    End If
                    yp.Dispose()
                Else
                    ' Out-of-window records directly after ScEnd advance it, so a run of them at
                    ' the start is skipped next time.
                    If i = ScEnd + 1 Then ScEnd = i
                End If
            Next
        Else
            For i = ScEnd To Yoi
                ' In this branch a negative DeTm plays the role the odd Hoden value plays above:
                ' hidden unless C_Rai is checked, and drawn with a 1-pixel pen.
                If Not Form2.C_Rai.Checked And RaiDt(i).Dt.DeTm < 0 Then Continue For
                JGS(NCsin(RaiDt(i).Dt.N), ECsin(RaiDt(i).Dt.E), Yc, Xk)
                If Xk < Xn And Yc < YM And Xk > Yk And Yc > Yx Then
                    y = (Xk - Yk) / Xpc
                    ma = (YM - Yc) / Ypc
                    If Form2.GColor(3).Checked = True Then
                        If (CDeW(RaiDt(i).Dt.DeTm)) >= RakuTuki(0) And (CDeW(RaiDt(i).Dt.DeTm)) <= RakuTuki(1) Then
                            iro = 0
                        Else
                            iro = 7
                        End If
                    Else
                        If (Kako = 1 And Form2.Check3.CheckState = CheckState.Unchecked) Or Form2.GColor(2).Checked = True Then
                            If RaiDt(i).Dt.I - 128 > 0 Then
                                iro = 0
                            Else
                                iro = 2
                            End If
                            ScEnd = i
                        Else
                            If Form2.GColor(1).Checked = True Then
                                iro = Int((ms.ToOADate - (CDeW(RaiDt(i).Dt.DeTm)).ToOADate) * 48)
                            ElseIf Form2.GColor(0).Checked = True Then
                                iro = Int((ms.ToOADate - (CDeW(RaiDt(i).Dt.DeTm)).ToOADate) * 24)
                            ElseIf Form2.GColor(4).Checked = True Then
                                iro = (Math.Abs(RaiDt(i).Dt.I - 128) - 1) \ 10
                                If iro = 3 Or iro = 4 Then iro = 3 Else If iro > 4 And iro < 10 Then iro = 4 Else If iro > 9 Then iro = 5
                                iro = 5 - iro
                            End If
                        End If
                    End If
                    If iro > 6 Then iro = 7 : If ScEnd < i Then ScEnd = i
                    If iro < 0 Then iro = 0
                    If RaiDt(i).T = &HFFS Then
                        kaikaku = 1
                        Form2.Pic1_Cir(Giv, y, ma, kaikaku, 2, QBColor(NoC(iro)))
                    Else
                        If RaiDt(i).Dt.DeTm < 0 Then
                            kaikaku = 1
                        Else
                            kaikaku = 2
                        End If
                    End If
                    yp = New Pen(ColorTranslator.FromOle(QBColor(NoC(iro))), kaikaku)
                    If RaiDt(i).Dt.I - 128 > 0 Then
                        Giv.DrawLine(yp, y, ma + 6, y, ma - 6)
                        Giv.DrawLine(yp, y + 6, ma, y - 6, ma)
                    Else
                        Giv.DrawLine(yp, y + 5, ma + 5, y - 6, ma - 6)
                        Giv.DrawLine(yp, y + 5, ma - 5, y - 6, ma + 5)
                    End If
                    yp.Dispose()
                Else
                    If i = ScEnd + 1 Then ScEnd = i
                End If
            Next
        End If
        ' NewDtF is cleared after each completed drawing pass.
        NewDtF = 0
        Giv.Dispose()
        Exit Sub
RaMsg:
        msgbuf = MsgBox("時刻データが不正です。", MsgBoxStyle.OkOnly, "入力の確認")
        Resume Next
    End Sub

    ''' <summary>
    ''' Fills Form1.DGV with RaiDt records, optionally only those whose CDnoNow result is nonzero,
    ''' and shows shown-count/scanned-count in Label3(0).
    ''' </summary>
    Public Sub GrHyouge_OL()
        Dim i As Integer, j As Integer, k As Integer
        Dim n As Integer, K1 As Integer
        Dim MC As String, Xn As Single, Yc As Single
        MC = ""
        Form1.Cursor = Cursors.WaitCursor
        Form1.Label3(0).Text = "--"
        Form1.DGV.Visible = False
        Form1.Combo1.Visible = False
        Form1.Column9.HeaderText = "多重度"
        If RaiN >= 0 Then
            ' At most the last 16001 records are listed: RaiN = 20000 gives n = 4000, rows
            ' 4000..20000.
            If RaiN > 16000 Then
                n = RaiN - 16000
            Else
                n = 0
            End If
            ' RowCount starts as an upper bound and is trimmed to k once the loop has run, since
            ' filtered records leave rows unused.
            Form1.DGV.RowCount = RaiN - n + 2

            For i = n To RaiN
                JGS(NCsin(RaiDt(i).Dt.N), ECsin(RaiDt(i).Dt.E), Yc, Xn)
                K1 = CDnoNow(Yc, Xn, MC)
                If Form1.Check1.CheckState = CheckState.Checked And K1 = 0 Then Continue For
                Form1.DGV.Item(0, k).Value = CStr(i + 1)
                ' A VB True is -1, so a negative DeTm gives QBColor(9) and any other gives
                ' QBColor(0).
                Form1.DGV.Item(0, k).Style.ForeColor = ColorTranslator.FromOle(QBColor((RaiDt(i).Dt.DeTm < 0) * -9))
                Form1.DGV.Item(1, k).Value = VB6.Format(CDeW(RaiDt(i).Dt.DeTm), "yyyy/mm/dd")
                Form1.DGV.Item(2, k).Value = VB6.Format(CDeW(RaiDt(i).Dt.DeTm), "hh:mm:ss")
                Form1.DGV.Item(3, k).Value = ""
                Form1.DGV.Item(4, k).Value = Format(NCsin(RaiDt(i).Dt.N), "#.000")
                Form1.DGV.Item(5, k).Value = Format(ECsin(RaiDt(i).Dt.E), "#.000")
                Form1.DGV.Item(6, k).Value = CStr(K1)
                Form1.DGV.Item(7, k).Value = MC
                Form1.DGV.Item(8, k).Value = CStr(RaiDt(i).Dt.I - 128)
                Form1.DGV.Item(9, k).Value = ""
                ' And 254 clears the lowest bit of T before display.
                Form1.DGV.Item(10, k).Value = CStr(RaiDt(i).T And 254)
                For j = 11 To 16
                    Form1.DGV.Item(j, k).Value = ""
                Next
                k = k + 1
            Next
        End If
        Form1.DGV.RowCount = k
        ' After a completed For loop i is RaiN + 1, so the label reads shown/RaiN+1; with RaiN < 0
        ' both are 0.
        Form1.Label3(0).Text = CStr(k) + "/" + CStr(i)
        Form1.DGV.Visible = True
        Form1.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Draws each Dt polyline inside a window widened by 500 pixels on every side, with optional
    ''' point markers and number labels, then black circles for SSDt points.
    ''' </summary>
    Public Sub Soudensen()
        Dim Xn As Single, Xk As Single, Yx As Single, Yx2 As Single, Ln As Single
        Dim Xn2 As Single, Yn2 As Single
        Dim k As Color, n As Short, Ofs As Double
        Dim Ln2 As Single
        Dim Xk1 As SolidBrush, YE As Pen
        Dim LI As Short
        Dim ck As Short, YHosei As Short
        Dim ctr As Integer, KC As Short, GuppCol As Short
        Dim MC As String
        Dim fnt As Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11, FontStyle.Regular, GraphicsUnit.Point, 128)
        Dim Giv As Graphics
        Giv = Form2.AutoGraphics(Form2.Picture1)
        Form2.Cursor = Cursors.WaitCursor
        Xk = XE + (1000 + MapSizX) / 2 * Xpc
        Xn = XE - (1000 + MapSizX) / 2 * Xpc
        Yx = YN + (1000 + MapSizY) / 2 * Ypc
        Yx2 = YN - (1000 + MapSizY) / 2 * Ypc
        ' YMax and Xmin are the visible window's north and west edges, kept for pixel conversion
        ' here and in the SSDt pass.
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc
        GuppCol = 1
        If GR3D = 5 Or GR3D = 6 Or GR3D = 11 Or GR3D = 12 Or GR3D = 15 Or GR3D = 26 Or GR3D = 29 Or GR3D = 30 Or GR3D = 20 Or GR3D = 21 Then k = ColorTranslator.FromOle(QBColor(15)) Else k = ColorTranslator.FromOle(QBColor(9))
        ' Tou = -1 empties the SoGrN index list, which is refilled for every marked point.
        Tou = -1
        If KanDtN = 0 Then Form2.SoudenLood()
        For ctr = 0 To KanDtN
            Ln = 0 : Ln2 = 0 : KC = 2
            ' The voltage is read from the text before "V", dropping the one character just before
            ' it: "275kV" gives 275 and QBColor 9; above 105 gives 12, above 65 gives 10, else 8.
            n = InStr(KansenMei(ctr), "V")
            If n > 0 Then
                LI = Val(Mid(KansenMei(ctr), 1, n - 2))
                If LI > 270 Then KC = 9 Else If LI > 105 Then KC = 12 Else If LI > 65 Then KC = 10 Else KC = 8
            End If
            ' Polylines are stored back to back in Dt, with Ofs pointing to the first point of the
            ' current one.
            For ck = 0 To KansenSu(ctr) - 1
                If Dt(0, ck + Ofs) < Xk + 0.1 And Dt(1, ck + Ofs) < Yx + 0.1 And Dt(0, ck + Ofs) > Xn - 0.1 And Dt(1, ck + Ofs) > Yx2 - 0.1 Then
                    Xn2 = (Dt(0, ck + Ofs) - D_Gps(0) - Xmin) / Xpc
                    Yn2 = (YMax - (Dt(1, ck + Ofs) - D_Gps(1))) / Ypc
                    ' At finer MapSiz values the label goes 12 pixels higher unless the next
                    ' point's x and y changes share a sign.
                    If MapSiz Mod 9 > 1 And Form2.TetuNo(1).Checked Then
                        If ck < KansenSu(ctr) - 1 Then
                            If (Dt(0, ck + Ofs + 1) - Dt(0, ck + Ofs)) * (Dt(1, ck + Ofs + 1) - Dt(1, ck + Ofs)) > 0 Then YHosei = 0 Else YHosei = -12
                        End If
                    End If
                    ' A segment joins this point to the previous visible one; Ln/Ln2 = 0 means
                    ' there is none, so lines break where points leave the window.
                    If (Ln <> 0 Or Ln2 <> 0) And Form2.Souden.Checked = True Then
                        If KC = 9 Then GuppCol = 3 Else GuppCol = 2
                        If InStr(KansenMei(ctr), "（") > 0 Then LI = 3 Else LI = 0
                        YE = New Pen(ColorTranslator.FromOle(QBColor(KC)), GuppCol)
                        ' DashStyle 3 is DashDot, used for names containing a full-width
                        ' parenthesis.
                        YE.DashStyle = LI
                        Giv.DrawLine(YE, Xn2, Yn2, Ln, Ln2)
                        YE.Dispose()
                    End If
                    ' The marker pen takes the segment width just set (2 or 3), or 1 when no
                    ' segment was drawn, then GuppCol is reset.
                    YE = New Pen(ColorTranslator.FromOle(QBColor(15)), GuppCol)
                    GuppCol = 1
                    Xk1 = New SolidBrush(k)
                    If Form2.TetuNo(0).Checked = True Or Form2.TetuNo(1).Checked = True Then
                        ' MapSiz above 5 marks every point; otherwise MapSiz Mod 9 above 4, 3 or 1
                        ' marks only numbers divisible by 5, 10 or 20.
                        If MapSiz > 5 Then
                            If Form2.TetuNo(0).Checked Then Giv.DrawEllipse(YE, Xn2 - 2, Yn2 - 2, 4, 4)
                            Tou = Tou + 1 : ReDim Preserve SoGrN(Tou) : SoGrN(Tou) = ck + Ofs
                            If Form2.TetuNo(1).Checked = True Then
                                MC = Int(Dt(2, ck + Ofs))
                                ' A fractional number becomes "whole-thousandths": 12.005 gives
                                ' "12-5", the +0.1 guarding against 4.999 truncating to 4.
                                If Int(Dt(2, ck + Ofs)) <> Dt(2, ck + Ofs) Then MC = MC & "-" & Int((Dt(2, ck + Ofs) - Int(Dt(2, ck + Ofs))) * 1000 + 0.1)
                                Giv.DrawString(MC, fnt, Xk1, Xn2 + 2, Yn2 + 2 + YHosei)
                            End If
                        ElseIf MapSiz Mod 9 > 4 And Dt(2, ck + Ofs) Mod 5 = 0 Then
                            If Form2.TetuNo(0).Checked Then Giv.DrawEllipse(YE, Xn2 - 2, Yn2 - 2, 4, 4)
                            Tou = Tou + 1 : ReDim Preserve SoGrN(Tou) : SoGrN(Tou) = ck + Ofs
                            If Form2.TetuNo(1).Checked Then Giv.DrawString(CStr(Int(Dt(2, ck + Ofs))), fnt, Xk1, Xn2 + 2, Yn2 + 2 + YHosei)
                        ElseIf MapSiz Mod 9 > 3 And Dt(2, ck + Ofs) Mod 10 = 0 Then
                            If Form2.TetuNo(0).Checked Then Giv.DrawEllipse(YE, Xn2 - 2, Yn2 - 2, 4, 4)
                            Tou = Tou + 1 : ReDim Preserve SoGrN(Tou) : SoGrN(Tou) = ck + Ofs
                            If Form2.TetuNo(1).Checked Then Giv.DrawString(CStr(Int(Dt(2, ck + Ofs))), fnt, Xk1, Xn2 + 2, Yn2 + 2 + YHosei)
                        ElseIf MapSiz Mod 9 > 1 And Dt(2, ck + Ofs) Mod 20 = 0 Then
                            If Form2.TetuNo(0).Checked Then Giv.DrawEllipse(YE, Xn2 - 2, Yn2 - 2, 4, 4)
                            Tou = Tou + 1 : ReDim Preserve SoGrN(Tou) : SoGrN(Tou) = ck + Ofs
                            If Form2.TetuNo(1).Checked Then Giv.DrawString(CStr(Int(Dt(2, ck + Ofs))), fnt, Xk1, Xn2 + 2, Yn2 + 2 + YHosei)
                        End If
                    End If
                    YE.Dispose()
                    Xk1.Dispose()
                    Ln = Xn2 : Ln2 = Yn2
                Else
                    Ln = 0 : Ln2 = 0
                End If
            Next ck
            ' After a completed ck loop ck equals KansenSu(ctr), so Ofs moves to the next
            ' polyline's first point; an empty one leaves it unchanged.
            Ofs = Ofs + ck
        Next ctr
        SSGn = -1
        ' SSDt points are only drawn when MapSiz exceeds 1; their window test subtracts D_Gps and
        ' uses strict bounds.
        If MapSiz > 1 Then
            For ck = 0 To SSN
                If SSDt(0, ck) - D_Gps(0) < Xk And SSDt(1, ck) - D_Gps(1) < Yx And SSDt(0, ck) - D_Gps(0) > Xn And SSDt(1, ck) - D_Gps(1) > Yx2 Then
                    GuppCol = 2
                    Xn2 = (SSDt(0, ck) - D_Gps(0) - Xmin) / Xpc
                    Yn2 = (YMax - (SSDt(1, ck) - D_Gps(1))) / Ypc
                    YE = New Pen(ColorTranslator.FromOle(QBColor(0)), GuppCol)
                    Giv.DrawEllipse(YE, Xn2 - 4, Yn2 - 4, 8, 8)
                    YE.Dispose()
                    SSGn = SSGn + 1 : ReDim Preserve SSGrN(SSGn) : SSGrN(SSGn) = ck
                End If
            Next ck
        End If
        Form2.Picture1.Refresh()
        Giv.Dispose()
        fnt.Dispose()
        Form2.Cursor = Cursors.Default
        ' Souden_Tityu only runs after this drawing, with the picture already refreshed and Giv
        ' disposed.
        If Form2.地中ToolStripMenuItem.Checked Then Souden_Tityu()
    End Sub

End Module
