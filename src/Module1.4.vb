' Draws the high-voltage line segments on Form2.Picture1, along with the map and minimap layers
' called before and after them. It first calls HiLoPr and the optional underground-route display,
' then returns early if the high-voltage layer is switched off or the map is too small. Otherwise
' it filters each segment in Dnxy (four coordinates per segment), optionally moves its endpoints
' with the 座標補正 correction tables, and converts them to pixels. It picks a colour and width from
' HihCol, shifts a segment that exactly repeats the previous one, and draws it. At larger map
' sizes it also logs each drawn segment in HiWnP and HiZure, and it can collect unmatched pole
' numbers for the clipboard. The Kisuu point markers and the two leak-history routines come last.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.FileIO
Imports System.math
Imports System.Convert
Imports VB = Microsoft.VisualBasic
Partial Module Module1


    ''' <summary>
    ''' Runs under On Error Resume Next, so any failing statement (an index out of range, a
    ''' clipboard or drawing failure) is skipped and execution continues with the next statement;
    ''' the clipboard step is the only place that checks Err.
    ''' </summary>
    Public Sub HiKouPr()
        On Error Resume Next
        ''********************************************************************************
        ''     中Ｖ系統別に高圧線を表示する（ミニマップも含む）
        ''********************************************************************************
        Dim i4 As Integer, i1 As Integer
        Dim y2w As Single, x2w As Single, y1w As Single, x1w As Single
        ' deng holds the lower and upper year bounds as offsets from 1900. nx and kyo hold
        ' per-endpoint x and y correction offsets, and dan holds per-endpoint indexes into the
        ' 座標補正 tables, with index 0 for the start point and 1 for the end point.
        Dim deng(1) As Short, kyo(1) As Single, nx(1) As Single
        ' Despite the names, nay and nby are pixel X values and nax and nbx are pixel Y values, as
        ' the DrawLine argument order further down shows.
        Dim nax As Integer
        Dim nay As Integer
        Dim nbx As Integer
        Dim nby As Integer
        Dim dan(1) As Integer

        ''---------------------------------------------
        ''        漏洩仮設地中管路を表示する
        ''---------------------------------------------
        HiLoPr()
        ' HiLoPr and the underground-route display run before the early exits below, so they are
        ' drawn even when the high-voltage layer itself is turned off.
        If Form2.地中管路ToolStripMenuItem.Checked = True Then
            地中管路表示()
        End If

        ''ミニマップ座標の設定
        ''******************************************************************************************
        ''     XYの範囲を指定します
        ''******************************************************************************************
        Dim PoiCO As Short
        Dim siCol As Integer
        ' Pxz1/Pyz1/Pxz2/Pyz2 keep the unshifted pixel endpoints of the last segment that was not
        ' a duplicate. They start at 0 and are compared with each new segment to detect exact
        ' overlaps.
        Dim Pyz1 As Integer
        Dim Pxz1 As Integer
        Dim Pyz2 As Integer
        Dim Pxz2 As Integer
        ' PoiN receives the pixel endpoints of the segment without the ZuXYZn correction, used to
        ' draw the old route underneath the corrected line.
        Dim PoiN(3) As Integer
        Dim jw As Short
        Dim cen As Short
        Dim egCol As Integer
        Dim PoiC As Color
        Dim PoiDas As Short
        Dim nxc As Short
        Dim HinxStr As String
        Dim PoiPen As Pen
        Dim PoiPen1 As Pen
        Dim PoiG As Graphics
        Dim PoiB As SolidBrush
        Dim PoiR As Rectangle
        ' DenStr is the last pole number appended to the unmatch list, so the same number is not
        ' written twice in a row.
        Dim DenStr As String
        Dim d3 As String = Nothing
        Dim Form2TEXT2_Len As Integer

        ' Both exits reset HiWnP to a single empty column and HiWN to -1, meaning no segments are
        ' recorded. They also skip the cursor change and the leak-history calls at the end.
        If Form2.Hih.Checked = False Or MapSiz < 0 Then
            ReDim HiWnP(2, 0) : HiWN = -1 : Exit Sub
        End If

        If HihCol <> 8 And MapSiz < 3 Then
            ReDim HiWnP(2, 0) : HiWN = -1 : Exit Sub
        End If

        ReDim PoiN(3)
        Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' The drawing window reaches 100 pixels beyond each edge, converted to map units, plus
        ' 0.02. Example: MapSizX 800 and Xpc 0.5 give (800+200)/2*0.5 = 250, so x1w = XE+250.02
        ' and x2w = XE-250.02; x1w is the upper bound.
        x1w = XE + (MapSizX + 200) / 2 * Xpc + 0.02
        x2w = XE - (MapSizX + 200) / 2 * Xpc - 0.02
        y1w = YN + (MapSizY + 200) / 2 * Ypc + 0.02
        y2w = YN - (MapSizY + 200) / 2 * Ypc - 0.02

        ' YMax is the top edge and Xmin the left edge in map units; every pixel conversion below
        ' subtracts from these.
        YMax = YN + (MapSizY / 2 * Ypc)
        Xmin = XE - (MapSizX / 2 * Xpc)

        HiWN = -1 : egCol = -1

        Form2TEXT2_Len = Len(Form2.Text2.Text)

        PoiG = Form2.AutoGraphics(Form2.Picture1)

        ' PoiPen1 draws the uncorrected route. It is light grey (QBColor 7) for the listed GR3D
        ' values and dark grey (QBColor 8) otherwise. cen is still 0 here, so it is created with
        ' width 0.
        PoiDas = 0
        If GR3D = 5 Or GR3D = 6 Or GR3D = 11 Or GR3D = 12 Or _
            GR3D = 15 Or GR3D = 26 Or GR3D = 29 Or GR3D = 30 Or GR3D = 20 Or GR3D = 21 Then
            PoiC = System.Drawing.ColorTranslator.FromOle(QBColor(7))
        Else
            PoiC = System.Drawing.ColorTranslator.FromOle(QBColor(8))
        End If
        PoiPen1 = New Pen(PoiC, CInt(cen)) : PoiPen1.DashStyle = CType(PoiDas, Drawing2D.DashStyle)


        ' Years typed as four digits become offsets from 1900 to compare with Sisetu: "2005" gives
        ' 105. An empty box gives Val 0, which becomes -1900 and is clamped to 0.
        deng(0) = Val(Form2.TextBox7.Text) - 1900
        deng(1) = Val(Form2.TextBox8.Text) - 1900

        If deng(0) < 0 Then deng(0) = 0
        If deng(1) < 0 Then deng(1) = 0
        HiPr = True

        If Form2.自動化高圧線アンマッチ表示ToolStripMenuItem.Checked = True Then
            d3 = "自動化電柱No" & vbTab & "最も近い支持物No" & vbCrLf
        End If

        ' Each skip jumps to label 1763 just before Next, so the filters run in order: no size,
        ' outside the year range, hidden type bit &H10, small map, then feeder prefix.
        For i1 = 0 To HiDtn
            If siz(i1) = -1 Then GoTo 1763

            If Form2.個別管理高圧線データ使用ToolStripMenuItem.Checked = True Then
                If Sisetu(i1) > deng(1) Or Sisetu(i1) < deng(0) Then GoTo 1763
            End If

            If Form2.HiKai(1).Checked = False Then
                If (Housiki(i1) And &H10) > 0 Then GoTo 1763
            End If

            ' At MapSiz below 3 only segments with a nonzero HiTeiden pass, and only in HihCol
            ' mode 8; the second early exit already requires mode 8 there.
            If MapSiz < 3 And (HihCol <> 8 Or HiTeiden(i1) = 0) Then GoTo 1763

            If Form2.選択フィーダ以外非表示ToolStripMenuItem.Checked = True Then
                ' FedNo is zero-padded to six digits and only its first Len(Text2) characters are
                ' compared. Example: Text2 "0012" matches FedNo 1234 ("001234"), but "12" does
                ' not.
                If Form2.Text2.Text <> VB.Left(Format(FedNo(i1), "000000"), Form2TEXT2_Len) Then GoTo 1763
            End If

            ' Only the start point, shifted by 142 and 42, is tested against the enlarged window;
            ' the end point can lie outside it.
            If Dnxy(4 * i1) + 142 < x1w And Dnxy(1 + 4 * i1) + 42 < y1w And Dnxy(4 * i1) + 142 > x2w And Dnxy(1 + 4 * i1) + 42 > y2w Then
                If Form2.HiWid(0).Checked = True Then
                    cen = 1 + (Housiki(i1) And 1)
                    PoiCO = 2
                ElseIf Form2.HiWid(1).Checked = True Then
                    cen = 2 : PoiCO = 2
                Else
                    cen = 1 : PoiCO = 1
                End If

                ' Correction applies only from MapSiz 6 up. ZuXYZn's result is added as the x
                ' offset, and kyo and dan are read after the call. A nonzero dan replaces that
                ' endpoint with the pair at 座標補正.XY(|dan|*2) and XY(|dan|*2+1).
                If Form2.座標位置補正データToolStripMenuItem.Checked = True And MapSiz >= 6 Then
                    '座標補正
                    nx(0) = 座標補正.ZuXYZn(Dnxy(4 * i1), Dnxy(4 * i1 + 1), kyo(0), dan(0))
                    nx(1) = 座標補正.ZuXYZn(Dnxy(4 * i1 + 2), Dnxy(4 * i1 + 3), kyo(1), dan(1))
                    If dan(0) <> 0 Then
                        nay = (座標補正.XY(abs(dan(0)) * 2) + nx(0) + 142 - Xmin) / Xpc
                        nax = (YMax - 座標補正.XY(1 + abs(dan(0)) * 2) - kyo(0) - 42) / Ypc
                    Else
                        nay = (Dnxy(4 * i1) + nx(0) + 142 - Xmin) / Xpc
                        nax = (YMax - Dnxy(1 + 4 * i1) - kyo(0) - 42) / Ypc
                    End If

                    If dan(1) <> 0 Then
                        nby = (座標補正.XY(abs(dan(1)) * 2) + nx(1) + 142 - Xmin) / Xpc
                        nbx = (YMax - 座標補正.XY(abs(dan(1)) * 2 + 1) - kyo(1) - 42) / Ypc
                    Else
                        nby = (Dnxy(2 + 4 * i1) + nx(1) + 142 - Xmin) / Xpc
                        nbx = (YMax - Dnxy(3 + 4 * i1) - kyo(1) - 42) / Ypc
                    End If
                Else
                    ' Pixel X = (X + 142 - Xmin) / Xpc and pixel Y = (YMax - Y - 42) / Ypc.
                    ' Example: X 1058, Xmin 1000, Xpc 0.5 gives 400. Assigning to Integer rounds
                    ' to the nearest value.
                    nay = (Dnxy(4 * i1) + nx(0) + 142 - Xmin) / Xpc
                    nax = (YMax - Dnxy(1 + 4 * i1) - kyo(0) - 42) / Ypc

                    nby = (Dnxy(2 + 4 * i1) + nx(1) + 142 - Xmin) / Xpc
                    nbx = (YMax - Dnxy(3 + 4 * i1) - kyo(1) - 42) / Ypc
                End If

                If Form2.総合システムルート表示.Checked = False Then
                    PoiN(0) = CInt((Dnxy(4 * i1) + 142 - Xmin) / Xpc)
                    PoiN(1) = CInt((YMax - Dnxy(1 + 4 * i1) - 42) / Ypc)
                    PoiN(2) = CInt((Dnxy(2 + 4 * i1) + 142 - Xmin) / Xpc)
                    PoiN(3) = CInt((YMax - Dnxy(3 + 4 * i1) - 42) / Ypc)
                Else
                    ' In the total-system-route view, the old-route endpoints are shifted by the
                    ' SXYZ entries for dan, with X divided by 800000 and Y by 1200000 before
                    ' conversion to pixels.
                    PoiN(0) = CInt((Dnxy(4 * i1) + 142 - Xmin + 座標補正.SXYZ(dan(0) * 2) / 800000) / Xpc)
                    PoiN(1) = CInt((YMax - Dnxy(1 + 4 * i1) - 42 - 座標補正.SXYZ(dan(0) * 2 + 1) / 1200000) / Ypc)
                    PoiN(2) = CInt((Dnxy(2 + 4 * i1) + 142 - Xmin + 座標補正.SXYZ(dan(1) * 2) / 800000) / Xpc)
                    PoiN(3) = CInt((YMax - Dnxy(3 + 4 * i1) - 42 - 座標補正.SXYZ(dan(1) * 2 + 1) / 1200000) / Ypc)
                End If

                ' A segment is drawn when either endpoint falls inside the 0..MapSizX by
                ' 0..MapSizY picture.
                If (nay >= 0 And nax >= 0 And nay <= MapSizX And nax <= MapSizY) Or (nby >= 0 And nbx >= 0 And nby <= MapSizX And nbx <= MapSizY) Then
                    If Form2.SQToolStripMenuItem.Checked = False And Form2.SQToolStripMenuItem1.Checked = False Then
                        Select Case HihCol
                            Case 0
                                ' Feeder colour uses FedNo Mod 15, so feeders 3 and 18 get the
                                ' same QBColor(3).
                                siCol = QBColor((FedNo(i1)) Mod 15)
                            Case 1
                                jw = 6 'その他
                                ' Size buckets in order: over 4 and under 33 gives 1; 38 or 58
                                ' gives 2; 60 or 95 gives 3; 80 to 120 gives 4; 125 to 200 gives
                                ' 5; over 200 gives -2; anything else gives 6. Because 95 is
                                ' tested before the 80–120 range, siz 95 gives jw 3, which is
                                ' QBColor(11).
                                If siz(i1) > 4 And siz(i1) < 33 Then
                                    jw = 1
                                ElseIf siz(i1) = 38 Or siz(i1) = 58 Then
                                    jw = 2
                                ElseIf siz(i1) = 60 Or siz(i1) = 95 Then
                                    jw = 3
                                ElseIf siz(i1) >= 80 And siz(i1) <= 120 Then
                                    jw = 4
                                ElseIf siz(i1) >= 125 And siz(i1) <= 200 Then
                                    jw = 5
                                ElseIf siz(i1) > 200 Then
                                    jw = -2
                                End If
                                siCol = QBColor(jw + 8)
                            Case 2
                                siCol = QBColor(0)
                            Case 3
                                ' Segments on the selected feeder turn bright red and get one
                                ' extra pixel of width and overlap offset; all others turn light
                                ' grey.
                                If Form2.Text2.Text = VB.Left(Format(FedNo(i1), "000000"), Form2TEXT2_Len) Then
                                    siCol = QBColor(4 + 8) : cen = 1 + cen : PoiCO = 1 + PoiCO
                                Else
                                    siCol = QBColor(7) 'その他
                                End If
                            Case 4
                                ' Val(Text2) = 0 (for example, an empty box) counts as every
                                ' feeder being selected.
                                If Form2.Text2.Text = VB.Left(Format(FedNo(i1), "000000"), Form2TEXT2_Len) Or Val(Form2.Text2.Text) = 0 Then
                                    jw = 6 'その他
                                    If siz(i1) > 4 And siz(i1) < 33 Then
                                        jw = 1
                                    ElseIf siz(i1) = 38 Or siz(i1) = 58 Then
                                        jw = 2
                                    ElseIf siz(i1) = 60 Or siz(i1) = 95 Then
                                        jw = 3
                                    ElseIf siz(i1) >= 80 And siz(i1) <= 120 Then
                                        jw = 4
                                    ElseIf siz(i1) >= 125 And siz(i1) <= 200 Then
                                        jw = 5
                                    ElseIf siz(i1) > 200 Then
                                        jw = -2
                                    End If
                                    siCol = QBColor(jw + 8)
                                Else
                                    siCol = QBColor(7) 'その他
                                End If
                            Case 5
                                If Form2.Text2.Text = VB.Left(Format(FedNo(i1), "000000"), Form2TEXT2_Len) Or Val(Form2.Text2.Text) = 0 Then
                                    siCol = QBColor((FedNo(i1)) Mod 15)
                                Else
                                    siCol = QBColor(7)  'その他
                                End If
                            Case 6
                                If Form2.Text2.Text = VB.Left(Format(FedNo(i1), "000000"), Form2TEXT2_Len) Then
                                    cen = 2 + cen
                                Else
                                    cen = cen
                                End If
                                ' CShort(True) is -1 in VB, so multiplying by -1 adds 1 when the
                                ' second width option is checked: PoiCO becomes 3 instead of 2.
                                PoiCO = 2 + CShort(Form2.HiWid(1).Checked) * (-1)    '1系2系線表示の太さ設定
                                siCol = QBColor(FedNo(i1) Mod 15)
                            Case 7
                                If Form2.Text2.Text = VB.Left(Format(FedNo(i1), "000000"), Form2TEXT2_Len) Or Val(Form2.Text2.Text) = 0 Then
                                    ' HiTeiden codes map to colours: 2 gives QBColor 13, 1 gives
                                    ' 12, 3 gives 9, and any other value gives 10.
                                    If HiTeiden(i1) = 2 Then
                                        siCol = QBColor(4 + 8 + 1)
                                    ElseIf HiTeiden(i1) = 1 Then
                                        siCol = QBColor(4 + 8)
                                    ElseIf HiTeiden(i1) = 3 Then
                                        siCol = QBColor(1 + 8)
                                    Else
                                        siCol = QBColor(2 + 8)
                                    End If
                                    cen = 1 + cen
                                Else
                                    siCol = QBColor(7)  'その他
                                End If
                                PoiCO = PoiCO + 2 + CShort(Form2.HiWid(1).Checked) * (-1)    '1系2系線表示の太さ設定
                            Case 8
                                If MapSiz < 3 And HiTeiden(i1) = 0 Then
                                    GoTo 1763
                                Else
                                    If HiTeiden(i1) = 2 Then
                                        siCol = QBColor(4 + 8 + 1)
                                    ElseIf HiTeiden(i1) = 1 Then
                                        siCol = QBColor(4 + 8)
                                    ElseIf HiTeiden(i1) = 3 Then
                                        siCol = QBColor(1 + 8)
                                    Else
                                        siCol = QBColor(2 + 8)
                                    End If
                                End If
                                ' -CShort(HiTeiden > 0) is 1 for a positive HiTeiden and 0
                                ' otherwise, so those segments draw one pixel thicker.
                                cen = -CShort(HiTeiden(i1) > 0) + cen
                                PoiCO = PoiCO + 1 + CShort(Form2.HiWid(1).Checked) * (-1)    '1系2系線表示の太さ設定
                            Case 9
                                ' Modes 9 and 10 colour by FedNo with the last one or two digits
                                ' dropped. Example: 1234 \ 10 = 123, and 123 Mod 15 gives
                                ' QBColor(3).
                                siCol = QBColor((FedNo(i1) \ 10) Mod 15)
                            Case 10
                                siCol = QBColor((FedNo(i1) \ 100) Mod 15)
                            Case 11
                                jw = -1
                                cen = 2
                                ' Modes 11 to 13 highlight only the exact sizes listed, at width
                                ' 2. Any other size keeps jw -1, giving QBColor(7) at width 1.
                                If siz(i1) > 4 And siz(i1) <= 5 Then
                                    jw = 1
                                ElseIf siz(i1) = 38 Then
                                    jw = 2
                                ElseIf siz(i1) = 60 Then
                                    jw = 3
                                ElseIf siz(i1) = 80 Then
                                    jw = 4
                                ElseIf siz(i1) = 125 Then
                                    jw = 5
                                ElseIf siz(i1) > 200 Then
                                    jw = -2
                                Else
                                    cen = 1
                                End If
                                siCol = QBColor(jw + 8)

                            Case 12
                                jw = -1
                                cen = 2
                                If siz(i1) = 32 Then
                                    jw = 1
                                ElseIf siz(i1) = 58 Then
                                    jw = 2
                                ElseIf siz(i1) = 95 Then
                                    jw = 3
                                ElseIf siz(i1) = 120 Then
                                    jw = 4
                                ElseIf siz(i1) = 200 Then
                                    jw = 5
                                ElseIf siz(i1) > 200 Then
                                    jw = -2
                                Else
                                    cen = 1
                                End If
                                siCol = QBColor(jw + 8)
                            Case 13
                                jw = -1
                                cen = 2
                                If siz(i1) = 38 Then
                                    jw = 2
                                ElseIf siz(i1) = 60 Then
                                    jw = 3
                                ElseIf siz(i1) = 80 Then
                                    jw = 4
                                ElseIf siz(i1) = 125 Then
                                    jw = 5
                                ElseIf siz(i1) > 200 Then
                                    jw = -2
                                Else
                                    cen = 1
                                End If
                                siCol = QBColor(jw + 8)
                            Case 15
                                If Form2.Text2.Text = VB.Left(Format(FedNo(i1), "000000"), Form2TEXT2_Len) Or Val(Form2.Text2.Text) = 0 Then
                                    ' Bit 4 of Housiki adds 4*3/4 = 3 and bit 1 adds 1 to the base
                                    ' 9. Example: Housiki 5 gives 3+9+1 = QBColor(13).
                                    siCol = QBColor(((Housiki(i1) And 4) * 3 / 4) + 9 + (Housiki(i1) And 1))
                                    cen = 2 + CShort(Form2.HiWid(1).Checked) * (-1)
                                Else
                                    siCol = QBColor(7)
                                    cen = 1 + CShort(Form2.HiWid(1).Checked) * (-1)
                                End If
                                PoiCO = 2 + CShort(Form2.HiWid(1).Checked) * (-1)
                        End Select
                    Else
                        ' When either SQ option is checked, every segment is drawn dark grey.
                        siCol = QBColor(8)
                    End If

                    ' Below MapSiz 5 the overlap offset is zero, so repeated segments are drawn on
                    ' top of each other.
                    If MapSiz < 5 Then PoiCO = 0
                    ' A segment whose pixel endpoints equal the last recorded ones is moved across
                    ' its run: Y for mostly horizontal lines, X otherwise. Example: PoiCO 2 moves
                    ' it 4 pixels; nxc is +4 for a Y shift and -4 for an X shift. The record is
                    ' not updated, so a third copy gets the same shift.
                    If Pxz1 = nay And Pxz2 = nby And Pyz1 = nax And Pyz2 = nbx Then
                        If Math.Abs(nby - nay) >= Math.Abs(nbx - nax) Then
                            nax = nax + PoiCO * 2 : nbx = nbx + PoiCO * 2 : nxc = PoiCO * 2
                        Else
                            nay = nay + PoiCO * 2 : nby = nby + PoiCO * 2 : nxc = PoiCO * (-2)
                        End If
                    Else
                        Pxz1 = nay : Pxz2 = nby : Pyz1 = nax : Pyz2 = nbx : nxc = 0
                    End If

                    ' A segment whose end point maps to pixel (0,0) is not drawn or recorded.
                    If nby <> 0 Or nbx <> 0 Then

                        If (Housiki(i1) And 32) > 0 Then
                            ' Housiki bit 32 draws the line dashed (DashStyle 1) and forces width
                            ' 1.
                            PoiDas = 1 : cen = 1
                        Else
                            PoiDas = 0
                        End If

                        ' Only this branch draws endpoint markers, builds the unmatch list and
                        ' records the segment in HiWnP.
                        If MapSiz > 5 And Form2.SQToolStripMenuItem.Checked = False And Form2.SQToolStripMenuItem1.Checked = False Then
                            PoiC = System.Drawing.ColorTranslator.FromOle(siCol)
                            PoiPen = New Pen(PoiC, CInt(cen)) : PoiPen.DashStyle = CType(PoiDas, Drawing2D.DashStyle)
                            If Form2.自動化高圧線アンマッチ表示ToolStripMenuItem.Checked = False Then
                                PoiB = New SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(8)))
                            Else
                                PoiB = New SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(4 + 8)))
                            End If

                            If Form2.旧ルート表示.Checked = True Or Form2.総合システムルート表示.Checked = True Then
                                ' The old route is drawn only if a correction offset is nonzero;
                                ' otherwise it would lie under the new line.
                                If nx(0) <> 0 Or nx(1) <> 0 Or kyo(0) <> 0 Or kyo(1) <> 0 Then
                                    PoiG.DrawLine(PoiPen1, PoiN(0), PoiN(1), PoiN(2), PoiN(3))

                                    If Form2.自動化高圧線アンマッチ表示ToolStripMenuItem.Checked = False Then
                                        PoiR.X = PoiN(0) - 1 : PoiR.Y = PoiN(1) - 1 : PoiR.Width = 2 : PoiR.Height = 2
                                        PoiG.FillRectangle(PoiB, PoiR)
                                        PoiR.X = PoiN(2) - 1 : PoiR.Y = PoiN(3) - 1 : PoiR.Width = 2 : PoiR.Height = 2
                                        PoiG.FillRectangle(PoiB, PoiR)
                                    End If
                                End If
                            End If

                            PoiG.DrawLine(PoiPen, nay, nax, nby, nbx)
                            If Form2.自動化高圧線アンマッチ表示ToolStripMenuItem.Checked = False Then
                                ' The markers use Pxz/Pyz, which hold the unshifted endpoints, so
                                ' a shifted duplicate keeps its markers on the original points.
                                PoiR.X = Pxz1 - 1 : PoiR.Y = Pyz1 - 1 : PoiR.Width = 2 : PoiR.Height = 2
                                PoiG.FillRectangle(PoiB, PoiR)
                                PoiR.X = Pxz2 - 1 : PoiR.Y = Pyz2 - 1 : PoiR.Width = 2 : PoiR.Height = 2
                                PoiG.FillRectangle(PoiB, PoiR)
                            Else
                                ' In unmatch mode only endpoints with a negative dan get a larger
                                ' 4x4 red marker and a list entry.
                                If dan(0) < 0 Then
                                    PoiR.X = Pxz1 - 2 : PoiR.Y = Pyz1 - 2 : PoiR.Width = 4 : PoiR.Height = 4
                                    PoiG.FillRectangle(PoiB, PoiR)

                                    HinxStr = DentyuNo(Dnxy(4 * i1 + 0) + 142, Dnxy(4 * i1 + 1) + 42)
                                    If HinxStr <> DenStr Then
                                        ' If the endpoint lies more than 0.001 map units from its
                                        ' correction point, " ---- " is written instead of the
                                        ' second pole number.
                                        If ((Dnxy(4 * i1 + 0) - 座標補正.XY(abs(dan(0)) * 2)) ^ 2 + (Dnxy(4 * i1 + 1) - 座標補正.XY(abs(dan(0)) * 2 + 1)) ^ 2) ^ 0.5 > 0.001 Then
                                            d3 = d3 & HinxStr & vbTab & " ---- " & vbCrLf
                                        Else
                                            d3 = d3 & HinxStr & vbTab & DentyuNo(座標補正.XY(abs(dan(0)) * 2) + 142, 座標補正.XY(abs(dan(0)) * 2 + 1) + 42) & vbCrLf
                                        End If
                                        DenStr = HinxStr
                                    End If
                                End If
                                If dan(1) < 0 Then
                                    PoiR.X = Pxz2 - 2 : PoiR.Y = Pyz2 - 2 : PoiR.Width = 4 : PoiR.Height = 4
                                    PoiG.FillRectangle(PoiB, PoiR)

                                    HinxStr = DentyuNo(Dnxy(4 * i1 + 2) + 142, Dnxy(4 * i1 + 3) + 42)
                                    If HinxStr <> DenStr Then
                                        If ((Dnxy(4 * i1 + 2) - 座標補正.XY(abs(dan(1)) * 2)) ^ 2 + (Dnxy(4 * i1 + 3) - 座標補正.XY(abs(dan(1)) * 2 + 1)) ^ 2) ^ 0.5 > 0.001 Then
                                            d3 = d3 & HinxStr & vbTab & " ---- " & vbCrLf
                                        Else
                                            d3 = d3 & HinxStr & vbTab & DentyuNo(座標補正.XY(abs(dan(1)) * 2) + 142, 座標補正.XY(abs(dan(1)) * 2 + 1) + 42) & vbCrLf
                                        End If
                                        DenStr = HinxStr
                                    End If
                                End If
                            End If
                            ' HiWnP and HiZure grow 1001 slots at a time. The first record sets
                            ' egCol to 1000, and the next growth happens at HiWN 1001. ReDim
                            ' Preserve may only change the last dimension, which is why the
                            ' segment columns come second.
                            HiWN = HiWN + 1
                            If HiWN > egCol Then
                                egCol = HiWN + 1000
                                ReDim Preserve HiWnP(2, egCol)
                                ReDim Preserve HiZure(egCol)
                            End If
                            ' Each record keeps the segment index, the absolute correction indexes
                            ' of both endpoints, and the overlap shift nxc.
                            HiWnP(2, HiWN) = i1 : HiZure(HiWN) = nxc
                            HiWnP(0, HiWN) = Math.Abs(dan(0))
                            HiWnP(1, HiWN) = Math.Abs(dan(1))
                            PoiPen.Dispose() : PoiB.Dispose()
                        Else
                            ' At small map sizes or in SQ mode, lines are drawn without markers,
                            ' the old route is drawn without the offset check, and nothing is
                            ' recorded.
                            PoiC = System.Drawing.ColorTranslator.FromOle(siCol)
                            PoiPen = New Pen(PoiC, CInt(cen)) : PoiPen.DashStyle = CType(PoiDas, Drawing2D.DashStyle)
                            If Form2.旧ルート表示.Checked = True Or Form2.総合システムルート表示.Checked = True Then
                                PoiG.DrawLine(PoiPen1, PoiN(0), PoiN(1), PoiN(2), PoiN(3))
                            End If
                            PoiG.DrawLine(PoiPen, nay, nax, nby, nbx)
                            PoiPen.Dispose()
                        End If
                    End If

                End If
            End If
1763:
        Next i1
        ' Err is cleared first so that Err.Number reflects only the clipboard calls, whose
        ' failures On Error Resume Next would otherwise hide.
        If Form2.自動化高圧線アンマッチ表示ToolStripMenuItem.Checked = True Then
            Err.Clear()
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(d3)
            If Err.Number = 0 Then
                Form2.LB3.Text = "クリップボードにアンマッチデータが張り付きました"
            Else
                Form2.LB3.Text = "クリップボードへの貼り付けに失敗しました"
                Err.Clear()
            End If
        End If
        HiPr = False

        ' Kisuu points are converted without the 142/42 shifts used for segments. Pic1_Cir
        ' receives cen as it stands after the last segment.
        If MapSiz > 5 And KisuuMax > 0 And Form2.SQToolStripMenuItem.Checked = False And Form2.SQToolStripMenuItem1.Checked = False Then
            For i4 = 0 To KisuuMax - 1
                nay = (KisuuPoint(0, i4) - Xmin) / Xpc
                nax = (YMax - KisuuPoint(1, i4)) / Ypc
                Form2.Pic1_Cir(PoiG, nay, nax, cen, 1, QBColor(4 + 8))
            Next i4
        End If

        PoiG.Dispose()
        PoiPen1.Dispose()
        cen = 0

        ' The wait cursor, Lo95Pr and Lo200Pr are reached only when neither early exit was taken.
        Form2.Cursor = System.Windows.Forms.Cursors.Default

        ''---------------------------------------------
        ''        漏洩踏査履歴を表示する
        ''---------------------------------------------
        Lo95Pr()  ''1995年
        Lo200Pr()

    End Sub

End Module
