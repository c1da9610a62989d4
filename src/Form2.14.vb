' Gathers Form2's drawing, layout, zoom and network helpers, plus a label-compositing routine and
' a network search that flags segments. Most primitives draw on a Graphics the caller owns, and
' create and dispose only their own Pen or Brush. The PictureBox-targeted ones open a Graphics
' through AutoGraphics, which gives the box a persistent bitmap on first use, and dispose it
' themselves. The *_Vew routines paint straight onto Picture1's screen surface with
' CreateGraphics, so their output lasts only until the control repaints. 縮小 and 拡大 rebuild
' Panel1's background bitmap and hand the same Bitmap object to Picture1, and フレーム stacks the
' visible side panels from the form's right edge.
Option Strict Off
Option Explicit On
Imports System.Math
Partial Friend Class Form2
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Composites the Label5 controls into Picture4's persistent bitmap. Each visible label gets an
    ''' optional leader line to the point in its Tag, a translucent fill, a gray border and black
    ''' text. Label5(199) is then drawn again on an opaque white fill. Labels are drawn in index
    ''' order, so later ones overlap earlier ones.
    ''' </summary>
    Public Sub LabelPrint()
        Dim Ly, Lx, LNo, Px, Py, LN, Wid As Short
        Dim TagXY() As String
        Dim TxCol As Color
        Dim LFont As Font
        Dim Gr As Graphics = AutoGraphics(Picture4)
        ' The loop covers labels 0 to PLN-1, or 0 to 199 when HPoint(2) is checked, which
        ' overrides PLN. In that case label 199 is also drawn here before its separate pass below.
        If (PLN > 0) Or (HPoint(2).Checked = True) Then
            If PLN > 0 Then LN = PLN - 1
            If HPoint(2).Checked = True Then LN = 199
            Wid = 1
            For LNo = 0 To LN
                If Label5(LNo).Visible = True Then
                    LFont = Label5(LNo).Font
                    TagXY = Split(CStr(Label5(LNo).Tag), ",")
                    ' The Tag is expected as "x,y". Any other number of comma-separated parts
                    ' skips the leader line but still draws the label.
                    If UBound(TagXY) = 1 Then
                        ' The line ends on the label side nearer the anchor. With Left=100 and
                        ' Width=40 the center is 120, so an anchor x of 150 picks the right edge
                        ' Px=140, and an anchor x of 90 picks Left=100. Vertically, a label whose
                        ' center lies below the anchor connects from its top edge, otherwise from
                        ' its bottom.
                        If Label5(LNo).Left + Label5(LNo).Width / 2 < Val(TagXY(0)) Then Px = Label5(LNo).Left + Label5(LNo).Width Else Px = Label5(LNo).Left
                        If Label5(LNo).Top + Label5(LNo).Height / 2 > Val(TagXY(1)) Then Py = Label5(LNo).Top Else Py = Label5(LNo).Top + Label5(LNo).Height
                        Call Pic_lin(Gr, CShort(Val(TagXY(0))), CShort(Val(TagXY(1))), 1, Px, Py, QBColor(0))
                    End If
                    Lx = Label5(LNo).Left
                    Ly = Label5(LNo).Top
                    ' The fill keeps the label's BackColor at alpha 80 so the bitmap beneath shows
                    ' through. The border drawn next starts one pixel up and left and is sized to
                    ' surround this fill.
                    Call Tskc(Gr, Lx, Ly, Label5(LNo).Width, Label5(LNo).Height - 4, Color.FromArgb(80, Label5(LNo).BackColor))
                    Call BoxStp(Gr, Lx - 1, Ly - 1, Wid, Label5(LNo).Width + 2, Label5(LNo).Height - 3, QBColor(8))
                    TxCol = ColorTranslator.FromOle(QBColor(0))
                    Px = Label5(LNo).Left + 2
                    Py = Label5(LNo).Top + 2
                    Call TextOut(Gr, Px, Py, Label5(LNo).Text, LFont, TxCol)
                End If
            Next LNo
        End If
        ' Label 199 gets a second, opaque pass: white fill, gray border and black text at a
        ' 1-pixel inset, so the translucent tint from the loop does not show. Text is drawn both
        ' before and after the fill; the fill covers the first copy, so only the second shows.
        If Label5(199).Visible = True Then
            LFont = Label5(199).Font
            LNo = 199
            TxCol = ColorTranslator.FromOle(QBColor(0))
            Px = Label5(LNo).Left + 1
            Py = Label5(LNo).Top + 1
            Call TextOut(Gr, Px, Py, Label5(LNo).Text, LFont, TxCol)
            Lx = Px
            Ly = Py
            Call Tskc(Gr, Lx, Ly, Label5(LNo).Width, Label5(LNo).Height - 4, ColorTranslator.FromOle(QBColor(15)))
            Call BoxStp(Gr, Lx - 1, Ly - 1, Wid, Label5(LNo).Width + 2, Label5(LNo).Height - 3, QBColor(8))
            TxCol = ColorTranslator.FromOle(QBColor(0))
            Px = Label5(LNo).Left + 1
            Py = Label5(LNo).Top + 1
            Call TextOut(Gr, Px, Py, Label5(LNo).Text, LFont, TxCol)
        End If
        ' Only the Graphics is released; the drawing stays in Picture4.Image.
        Gr.Dispose()

    End Sub

	''' <summary>
	''' For each FkDnxy point whose FkKosuu entry is zero and that is not on a Kai point with KaiYRY
	''' above 1000, walks the Lo segments reachable from it and ORs &amp;H2000 into LoSiz for all of
	''' them. If the walk reaches such a Kai point, that whole group is left unflagged. Earlier
	''' flags are never cleared here, so repeating the run only adds flags.
	''' </summary>
	Public Sub 遊休低圧自動登録_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 遊休低圧自動登録.Click
		Dim YesNo, Fi, LCnt As Short
		Dim NoFk, n, m, SP, SP0 As Integer
		Dim LSPn(150), Syori As Integer
		Dim LSxyz(1, 150) As Single, SXY(1) As Single

		YesNo = MsgBox("負荷戸数が0で、自動開閉器の接続されていない低圧線を遊休設備として自動検索します。" & vbCrLf & "検索された低圧線はピンクで表示されます。1分程度掛かります。処理を開始しますか？", MsgBoxStyle.OkCancel, "自動検索の確認")
        ' MsgBox returns 2 when the Cancel button of the OkCancel dialog is pressed.
        If YesNo = 2 Then Exit Sub
        '標識,線種、施設で表示チェック
        If HiKai(0).Checked = False Then Call HiKai_Click(HiKai(0), New System.EventArgs())
        If HiLo.Checked = False Then Call HiLo_Click(HiLo, New System.EventArgs())
        If Fuka.Checked = False Then Call Fuka_Click(Fuka, New System.EventArgs())
        If YouQ.Checked = False Then Call YouQ_Click(YouQ, New System.EventArgs())

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        For NoFk = 0 To FkDtcn
            ' FkKosuu is read at the even index that pairs with the point's x in FkDnxy; a nonzero
            ' entry skips the point through the empty Then branch.
            If FkKosuu(2 * NoFk) <> 0 Then '負荷戸数あり
            Else
                ' Progress text updates every 100 points; Refresh forces the repaint because the
                ' loop blocks the UI thread.
                If (NoFk Mod 100) = 0 Then
                    LB3.Text = Format(NoFk, "#,##0") & "/" & Format(FkDtcn, "#,##0") : Refresh()
                End If
                ' KSatST gives the first KSortNo position for a y just below the point's y, and
                ' the scan stops once a Kai y exceeds the point's y by more than 1e-5, which
                ' relies on KSortNo ordering Kai points by ascending y. A match within 1e-5 on
                ' both coordinates, with KaiYRY above 1000, jumps to NextFk, so that point gets no
                ' walk.
                For n = KSatST(FkDnxy(2 * NoFk + 1) - 0.00001) To KaiDtn
                    If ((Abs(FkDnxy(2 * NoFk) - Kaixy(2 * KSortNo(n))) < 0.00001) And
                        (Abs(FkDnxy(1 + 2 * NoFk) - Kaixy(1 + 2 * KSortNo(n))) < 0.00001)) And
                        (KaiYRY(KSortNo(n)) > 1000) Then GoTo NextFk
                    If FkDnxy(2 * NoFk + 1) < Kaixy(2 * KSortNo(n) + 1) - 0.00001 Then Exit For
                Next
                ' LSxyz is a stack of points still to expand and Fi is its top index; LSPn lists
                ' the collected segment numbers. Both hold at most 151 entries. The start point is
                ' pushed first.
                Fi = 0
                LSxyz(0, Fi) = FkDnxy(2 * NoFk) : LSxyz(1, Fi) = FkDnxy(1 + 2 * NoFk)
                Do
                    ' Pop the top point. If the scan pushes nothing, Fi is -1 afterwards and the
                    ' walk ends.
                    SXY(0) = LSxyz(0, Fi) : SXY(1) = LSxyz(1, Fi) : Fi = Fi - 1
                    ' LSatST gives a start position in LSortNo for an x just below the point's x.
                    ' The Exit at the bottom stops once a segment's first x is more than 0.001
                    ' past it, so segments are scanned by ascending first x.
                    For n = LSatST(SXY(0) - 0.001) To LoDtn '線上点に標識あり
                        Syori = 0
                        ' Loxy holds four values per segment: x1, y1, x2, y2. Only segments whose
                        ' LoSiz low 12 bits end in a decimal digit below 9 are followed. The mask
                        ' drops &H2000, so already-flagged segments still qualify. Endpoints match
                        ' here by exact equality, unlike the 1e-5 tolerance used for Kai points. A
                        ' segment starting at the point pushes its far end; the ElseIf handles one
                        ' ending at it.
                        If ((LoSiz(LSortNo(n)) And &HFFF) Mod 10 < 9) And (Loxy(4 * LSortNo(n)) = SXY(0)) And (Loxy(1 + 4 * LSortNo(n)) = SXY(1)) Then
                            ' The first segment is taken without a duplicate check because LSPn is
                            ' still empty; the Else branch does the same steps after one.
                            If LCnt = 0 Then
                                LSPn(LCnt) = LSortNo(n) : LCnt = LCnt + 1
                                Fi = Fi + 1 : LSxyz(0, Fi) = Loxy(2 + 4 * LSortNo(n)) : LSxyz(1, Fi) = Loxy(3 + 4 * LSortNo(n))
                                ' If the newly pushed end coincides with a Kai point with KaiYRY
                                ' above 1000, Syori becomes 1 and the whole group is dropped.
                                ' LCnt=0 discards the collected segments and Fi=-1 ends the Do
                                ' loop, so nothing is flagged for this start point.
                                For m = KSatST(LSxyz(1, Fi) - 0.00001) To KaiDtn
                                    If ((Abs(LSxyz(0, Fi) - Kaixy(2 * KSortNo(m))) < 0.00001) And (Abs(LSxyz(1, Fi) - Kaixy(1 + 2 * KSortNo(m))) < 0.00001)) And (KaiYRY(KSortNo(m)) > 1000) Then Syori = 1 : Exit For
                                    If LSxyz(1, Fi) < Kaixy(2 * KSortNo(m) + 1) - 0.00001 Then Exit For
                                Next
                                If Syori = 1 Then LCnt = 0 : Fi = -1 : Exit For
                            Else
                                ' Linear search of LSPn. SP equals LCnt only when the segment is
                                ' not yet collected, so each segment is pushed at most once and
                                ' cycles in the network still end.
                                For SP = 0 To LCnt - 1 : If LSPn(SP) = LSortNo(n) Then Exit For
                                Next SP
                                If SP = LCnt Then
                                    LSPn(LCnt) = LSortNo(n) : LCnt = LCnt + 1
                                    Fi = Fi + 1 : LSxyz(0, Fi) = Loxy(2 + 4 * LSortNo(n)) : LSxyz(1, Fi) = Loxy(3 + 4 * LSortNo(n))
                                    For m = KSatST(LSxyz(1, Fi) - 0.00001) To KaiDtn
                                        If ((Abs(LSxyz(0, Fi) - Kaixy(2 * KSortNo(m))) < 0.00001) And (Abs(LSxyz(1, Fi) - Kaixy(1 + 2 * KSortNo(m))) < 0.00001)) And (KaiYRY(KSortNo(m)) > 1000) Then Syori = 1 : Exit For
                                        If LSxyz(1, Fi) < Kaixy(2 * KSortNo(m) + 1) - 0.00001 Then Exit For
                                    Next
                                    If Syori = 1 Then LCnt = 0 : Fi = -1 : Exit For
                                End If
                            End If
                        ElseIf ((LoSiz(LSortNo(n)) And &HFFF) Mod 10 < 9) And (Loxy(2 + 4 * LSortNo(n)) = SXY(0)) And (Loxy(3 + 4 * LSortNo(n)) = SXY(1)) Then
                            If LCnt = 0 Then
                                LSPn(LCnt) = LSortNo(n) : LCnt = LCnt + 1
                                Fi = Fi + 1 : LSxyz(0, Fi) = Loxy(4 * LSortNo(n)) : LSxyz(1, Fi) = Loxy(1 + 4 * LSortNo(n))
                                For m = KSatST(LSxyz(1, Fi) - 0.00001) To KaiDtn
                                    If ((Abs(LSxyz(0, Fi) - Kaixy(2 * KSortNo(m))) < 0.00001) And (Abs(LSxyz(1, Fi) - Kaixy(1 + 2 * KSortNo(m))) < 0.00001)) And (KaiYRY(KSortNo(m)) > 1000) Then Syori = 1 : Exit For
                                    If LSxyz(1, Fi) < Kaixy(2 * KSortNo(m) + 1) - 0.00001 Then Exit For
                                Next
                                If Syori = 1 Then LCnt = 0 : Fi = -1 : Exit For
                            Else
                                For SP = 0 To LCnt - 1 : If LSPn(SP) = LSortNo(n) Then Exit For
                                Next SP
                                If SP = LCnt Then
                                    LSPn(LCnt) = LSortNo(n) : LCnt = LCnt + 1
                                    Fi = Fi + 1 : LSxyz(0, Fi) = Loxy(4 * LSortNo(n)) : LSxyz(1, Fi) = Loxy(1 + 4 * LSortNo(n))
                                    For m = KSatST(LSxyz(1, Fi) - 0.00001) To KaiDtn
                                        If ((Abs(LSxyz(0, Fi) - Kaixy(2 * KSortNo(m))) < 0.00001) And (Abs(LSxyz(1, Fi) - Kaixy(1 + 2 * KSortNo(m))) < 0.00001)) And (KaiYRY(KSortNo(m)) > 1000) Then Syori = 1 : Exit For
                                        If LSxyz(1, Fi) < Kaixy(2 * KSortNo(m) + 1) - 0.00001 Then Exit For
                                    Next
                                    If Syori = 1 Then LCnt = 0 : Fi = -1 : Exit For
                                End If
                            End If
                        End If
                        If SXY(0) + 0.001 < Loxy(4 * LSortNo(n)) Then Exit For
                    Next
                    If Fi = -1 Then Exit Do
                Loop
                ' Reaching here with LCnt above zero means the stack emptied without hitting a Kai
                ' point, so every collected segment is flagged.
                If LCnt > 0 Then
                    For SP0 = 0 To LCnt - 1
                        LoSiz(LSPn(SP0)) = LoSiz(LSPn(SP0)) Or &H2000 '開閉データだが遊休設備を示すFlag
                    Next SP0
                End If
                ' Reset for the next point. The GoTo NextFk path skips this, but LCnt is already 0
                ' there.
                LCnt = 0
            End If
NextFk:
        Next NoFk

        LB3.Text = "" : JyusouHyouji()
        YesNo = MsgBox("遊休低圧線の抽出が完了しました。遊休低圧線はピンクで表示されています。", MsgBoxStyle.OkOnly)
    End Sub

    Public Sub 雷out_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 雷out.Click
        ' Runs Form1's CSVout_Click handler directly, with Nothing as sender and an empty
        ' EventArgs.
        Form1.CSVout_Click(Nothing, New System.EventArgs())
    End Sub

    Private Sub HScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
        ' Only EndScroll triggers HScroll1_Change, so dragging the thumb or holding an arrow does
        ' the work once, with the final NewValue, rather than at each intermediate position.
        Dim [Type] As System.Windows.Forms.ScrollEventType = eventArgs.Type
        Select Case [Type]
            Case System.Windows.Forms.ScrollEventType.EndScroll
                Call HScroll1_Change(eventArgs.NewValue)
        End Select
    End Sub

    ''' <summary>
    ''' Creates the image on first use at the box's current client size and returns a Graphics on
    ''' it, which the caller owns and must dispose. Drawing lands in the bitmap, so it survives
    ''' repaints, but the bitmap is not resized if the box later grows. A zero-size client area
    ''' makes the Bitmap constructor throw.
    ''' </summary>
    Function AutoGraphics(ByVal picSource As PictureBox) As Graphics
        If picSource.Image Is Nothing Then
            picSource.Image = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If
        AutoGraphics = Graphics.FromImage(picSource.Image)
    End Function
    ''' <summary>
    ''' Same as AutoGraphics but for BackgroundImage, so these drawings sit behind anything in
    ''' Image.
    ''' </summary>
    Function AutoGraphics2(ByVal picSource As PictureBox) As Graphics
        If picSource.BackgroundImage Is Nothing Then
            picSource.BackgroundImage = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If
        AutoGraphics2 = Graphics.FromImage(picSource.BackgroundImage)
    End Function
    ''' <summary>
    ''' Opens and disposes its own Graphics on Picture1 for every line; Pic_lin with a shared
    ''' Graphics avoids that per-call cost. Col is an OLE color value such as QBColor returns.
    ''' </summary>
    Public Sub Pic1_lin(ByVal x1 As Short, ByVal y1 As Short, ByVal wid As Integer, ByVal x2 As Short, ByVal y2 As Short, ByVal Col As Integer)
        Dim myPen As Pen
        Dim Gr As Graphics = AutoGraphics(Picture1)
        myPen = New Pen(ColorTranslator.FromOle(Col), wid)
        Gr.DrawLine(myPen, x1, y1, x2, y2)
        myPen.Dispose()
        Gr.Dispose()
    End Sub
    ''' <summary>
    ''' Draws on the caller's Graphics, which the caller keeps and disposes.
    ''' </summary>
    Public Sub Pic_lin(ByVal grfx As Graphics, ByVal x1 As Short, ByVal y1 As Short, ByVal wid As Integer, ByVal x2 As Short, ByVal y2 As Short, ByVal Col As Integer)
        Dim myPen As Pen
        myPen = New Pen(ColorTranslator.FromOle(Col), wid)
        grfx.DrawLine(myPen, x1, y1, x2, y2)
        myPen.Dispose()
    End Sub

    ''' <summary>
    ''' Negative sizes are flipped so the rectangle always has positive width and height: x1=50,
    ''' x2=-20 becomes x1=30, x2=20, covering the same span 30..50. Tskc normalizes the same way for
    ''' fills.
    ''' </summary>
    Public Sub BoxStp(ByVal grfx As Graphics, ByVal x1 As Short, ByVal y1 As Short, ByVal wid As Short, ByVal x2 As Short, ByVal y2 As Short, ByVal Col As Integer)
        Dim myPen As Pen
        Dim br As Rectangle
        myPen = New Pen(ColorTranslator.FromOle(Col), wid)
        If x2 < 0 Then x1 = x1 + x2 : x2 = x2 * -1
        If y2 < 0 Then y1 = y1 + y2 : y2 = y2 * -1
        br.X = x1 : br.Y = y1 : br.Width = x2 : br.Height = y2
        grfx.DrawRectangle(myPen, br)
        myPen.Dispose()
    End Sub
    ''' <summary>
    ''' x1,y1 is the center and Sz the radius, so the bounding box starts Sz up and left and is 2*Sz
    ''' square.
    ''' </summary>
    Public Sub Pic1_Cir(ByVal grfx As Graphics, ByVal x1 As Short, ByVal y1 As Short, ByVal wid As Short, ByVal Sz As Short, ByVal Col As Integer)
        Dim myPen As Pen
        myPen = New Pen(ColorTranslator.FromOle(Col), wid)
        grfx.DrawEllipse(myPen, x1 - Sz, y1 - Sz, Sz * 2, Sz * 2)
        myPen.Dispose()
    End Sub
    ''' <summary>
    ''' x1,y1 is the top-left of the text's layout box, not its baseline.
    ''' </summary>
    Public Sub TextOut(ByVal grfx As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal Text As String, ByVal Font As System.Drawing.Font, ByVal color As System.Drawing.Color)
        Dim brush As Brush
        brush = New SolidBrush(color)
        grfx.DrawString(Text, Font, brush, x1, y1)
        brush.Dispose()
    End Sub
    ''' <summary>
    ''' Draws into Pic's persistent image through AutoGraphics in a fixed 9-point font, creating and
    ''' disposing the font on every call. Pic is taken as Object and converted to PictureBox at the
    ''' AutoGraphics call.
    ''' </summary>
    Public Sub TextOut_H(ByVal Pic As Object, ByVal x1 As Integer, ByVal y1 As Integer, ByVal Text As String, ByVal color As System.Drawing.Color)
        Dim brush As Brush
        Dim Gr As Graphics = AutoGraphics(Pic)
        Dim Bfont As Font = New Font("ＭＳ Ｐゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, System.Convert.ToByte(128))
        brush = New SolidBrush(color)
        Gr.DrawString(Text, Bfont, brush, x1, y1)
        brush.Dispose()
        Bfont.Dispose()
        Gr.Dispose()
    End Sub
    Public Sub Polygon(ByVal grfx As Graphics, ByVal wid As Short, ByVal PCol As System.Drawing.Color, ByVal xy() As Point, ByVal BF As Boolean)
        Dim myPen As Pen
        Dim mybrush As SolidBrush
        If UBound(xy) = 0 Then Exit Sub '2015/07/02標識めくれ落ちエラー対応
        ' BF False outlines with a pen of width wid; True fills and ignores wid.
        If BF = False Then
            myPen = New Pen(PCol, wid)
            grfx.DrawPolygon(myPen, xy)
            myPen.Dispose()
        Else
            mybrush = New SolidBrush(PCol)
            grfx.FillPolygon(mybrush, xy)
            mybrush.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' xy holds the bounding box as x, y, width, height; BF chooses fill over outline as in
    ''' Polygon.
    ''' </summary>
    Public Sub 楕円(ByVal Pic As Object, ByVal wid As Short, ByVal PCol As System.Drawing.Color, ByVal xy() As Integer, ByVal BF As Boolean)
        Dim myPen As Pen
        Dim mybrush As SolidBrush
        Dim Gr As Graphics = AutoGraphics(Pic)
        If BF = False Then
            myPen = New Pen(PCol, wid)
            Gr.DrawEllipse(myPen, xy(0), xy(1), xy(2), xy(3))
            myPen.Dispose()
        Else
            mybrush = New SolidBrush(PCol)
            Gr.FillEllipse(mybrush, xy(0), xy(1), xy(2), xy(3))
            mybrush.Dispose()
        End If
        Gr.Dispose()
    End Sub
    ''' <summary>
    ''' DrawLines needs at least two points and throws otherwise. The figure is left open, unlike
    ''' Polygon.
    ''' </summary>
    Public Sub Polyline(ByVal grfx As Graphics, ByVal wid As Short, ByVal Col As Color, ByVal xy() As Point)
        Dim myPen As Pen
        myPen = New Pen(Col, wid)
        grfx.DrawLines(myPen, xy)
        myPen.Dispose()
    End Sub
    ''' <summary>
    ''' Draws a dotted red ellipse on Picture1 with axis lengths a and B, rotated by R degrees about
    ''' x0,y0, then scaled vertically by YBai. The halving below assigns floating division to an
    ''' Integer, which rounds half to even: a=101 gives 50.5, stored as 50.
    ''' </summary>
    Public Sub 傾斜楕円(ByRef x0 As Integer, ByRef y0 As Integer, ByVal B As Integer, ByVal a As Integer, ByRef R As Integer, ByRef YBai As Single)
        Dim myPen2 As Pen
        myPen2 = New Pen(Color.Red, 1)
        Dim Gr As Graphics = AutoGraphics(Picture1)
        Dim xy(35) As Point
        Dim i As Integer
        Dim Rad, Gxy As Single
        a = a / 2
        B = B / 2
        ' Degrees to radians, pi/180.
        Rad = 0.017453292519943278 * R
        For i = 0 To 35
            ' 36 vertices at 10-degree steps (pi/18 radians each) close the full turn. Each point
            ' (a*cos, B*sin) is rotated by Rad, and only the rotated Y is multiplied by YBai. With
            ' a=50 and B=25 after halving, R=0, YBai=1 and origin 0,0, i=0 gives (50,0) and i=9
            ' gives (0,25).
            Gxy = 0.17453292519943278 * i
            xy(i).X = CInt(a * Cos(Gxy) * Cos(Rad) - B * Sin(Gxy) * Sin(Rad) + x0)
            xy(i).Y = CInt((a * Cos(Gxy) * Sin(Rad) + B * Sin(Gxy) * Cos(Rad)) * YBai + y0)
        Next i
        myPen2.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Gr.DrawPolygon(myPen2, xy)
        myPen2.Dispose()
        Gr.Dispose()
    End Sub
    Public Sub Tskc(ByVal grfx As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal color As System.Drawing.Color)
        Dim brush As SolidBrush
        brush = New SolidBrush(color)
        Dim br As Rectangle
        If x2 < 0 Then x1 = x1 + x2 : x2 = x2 * -1
        If y2 < 0 Then y1 = y1 + y2 : y2 = y2 * -1
        br.X = x1 : br.Y = y1 : br.Width = x2 : br.Height = y2

        grfx.FillRectangle(brush, br)
        brush.Dispose()

    End Sub
    ''' <summary>
    ''' Performs a GET and reads the whole body as UTF-8, whatever charset the server declares.
    ''' GetResponse throws for error statuses before the Try is entered; once inside, the reader and
    ''' response are closed even if reading fails.
    ''' </summary>
    Public Function Inet_Str(ByVal URL As String) As String
        Dim WebReq As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(URL), System.Net.HttpWebRequest)
        Dim WebRes As System.Net.HttpWebResponse = CType(WebReq.GetResponse(), System.Net.HttpWebResponse)
        Dim Utf8 As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")
        Dim MyStream As System.IO.Stream = WebRes.GetResponseStream()
        Dim Sr As New System.IO.StreamReader(MyStream, Utf8)
        Try
            Dim AA As String = Sr.ReadToEnd()
            Inet_Str = AA
        Finally
            Sr.Close()
            WebRes.Close()
        End Try
    End Function
    ''' <summary>
    ''' Saves the body at URL to OutFile, replacing any existing file.
    ''' </summary>
    Public Sub Inet_BFil(ByVal URL As String, ByVal OutFile As String)
        Dim wc As New System.Net.WebClient
        wc.DownloadFile(URL, OutFile)
        wc.Dispose()
    End Sub
    ''' <summary>
    ''' Draws Shape2's bounds as a 2-pixel blue outline directly on Picture1's screen surface. It is
    ''' kept in no bitmap, so the next repaint of Picture1 removes it.
    ''' </summary>
    Public Sub Shape2_Vew()
        Dim myPen As Pen
        Dim Gr As Graphics
        Dim Brush As SolidBrush
        Dim br As Rectangle
        If Shape2.Visible = False Then Exit Sub
        Gr = Picture1.CreateGraphics
        myPen = New Pen(Color.Blue, 2)
        Brush = New SolidBrush(Color.FromArgb(64, 0, 0, 255))
        br.X = Shape2.Left : br.Y = Shape2.Top : br.Width = Shape2.Width : br.Height = Shape2.Height
        Gr.DrawRectangle(myPen, br)
        myPen.Dispose()
        Brush.Dispose()
        Gr.Dispose()
    End Sub
    ''' <summary>
    ''' Screen-only like Shape2_Vew: an orange 2-pixel line between Line2's endpoints, lost on the
    ''' next repaint.
    ''' </summary>
    Public Sub Line2_Vew()
        Dim myPen As Pen
        Dim Gr As Graphics
        If Line2.Visible = False Then Exit Sub
        Gr = Picture1.CreateGraphics
        myPen = New Pen(Color.Orange, 2)
        Gr.DrawLine(myPen, Line2.X1, Line2.Y1, Line2.X2, Line2.Y2)
        myPen.Dispose()
        Gr.Dispose()
    End Sub
    Public Sub Shape1_Vew()
        Dim myPen(3) As Pen
        Dim Gr As Graphics
        Dim br As Rectangle
        Dim i As Short

        ' Refresh repaints Picture1 first, erasing overlays drawn earlier with CreateGraphics,
        ' even when Shape1 is hidden and nothing is redrawn.
        Picture1.Refresh()
        If Shape1(0).Visible = False Then Exit Sub

        Gr = Picture1.CreateGraphics
        myPen(0) = New Pen(Color.Pink, 1)
        myPen(1) = New Pen(Color.Blue, 1)
        myPen(2) = New Pen(Color.Red, 1)
        myPen(3) = New Pen(Color.Red, 1)
        Dim Brush As SolidBrush = New SolidBrush(Shape1_3_FillColor)
        ' Ellipse 3 is filled with Shape1_3_FillColor before its outline is drawn, so the outline
        ' stays on top; the others are outline only.
        For i = 0 To 3
            br.X = Shape1(i).Left : br.Y = Shape1(i).Top : br.Width = Shape1(i).Width : br.Height = Shape1(i).Height
            If i = 3 Then Gr.FillEllipse(Brush, br)
            Gr.DrawEllipse(myPen(i), br)
            myPen(i).Dispose()
        Next
        Brush.Dispose()
        Gr.Dispose()
    End Sub
    Public Sub Shape4_Vew()
        Dim myPen As Pen
        Dim Gr As Graphics
        Dim br As Rectangle
        If Shape4.Visible = False Then Exit Sub
        Gr = Picture1.CreateGraphics
        myPen = New Pen(Color.Red, 2)
        ' Shape4's Left and Top serve as the center of a fixed 8-by-8 circle.
        br.X = Shape4.Left - 4 : br.Y = Shape4.Top - 4 : br.Width = 8 : br.Height = 8
        Gr.DrawEllipse(myPen, br)
        myPen.Dispose()
        Gr.Dispose()
    End Sub
    Public Sub Line3_Vew()
        Dim myPen As Pen
        Dim Gr As Graphics
        Dim i As Short
        If Line3(0).Visible = False Then Exit Sub
        Gr = Picture1.CreateGraphics
        myPen = New Pen(Color.Orange, 2)
        ' Lines are drawn from index 0 and the loop stops at the first hidden one, so visible
        ' lines must be contiguous from Line3(0).
        For i = 0 To 9
            If Line3(i).Visible = False Then Exit For
            Gr.DrawLine(myPen, Line3(i).X1, Line3(i).Y1, Line3(i).X2, Line3(i).Y2)
        Next
        myPen.Dispose()
        Gr.Dispose()
    End Sub
    ''' <summary>
    ''' Shrinks the current background into a new MapSizX by MapSizY bitmap at 1/Bai size, centered
    ''' and shifted by any pending view offset. With MapSizX=800 and Bai=2, the image is drawn 400
    ''' wide starting at x=200. Nothing changes when Panl_ST is 0 or Bai is 1.
    ''' </summary>
    Public Sub 縮小(ByVal Bai As Short)
        If Panl_ST = 0 Then Exit Sub
        Dim tmpBM As New Bitmap(MapSizX, MapSizY)
        Dim tmpGR As Graphics = Graphics.FromImage(tmpBM)
        Dim LspImage As Image = Panel1.BackgroundImage ' イメージ
        Dim SSX, SSY, SX, SY As Short
        Dim SpX, SpY As Short
        Dim i, j As Short
        Dim Ksft As Integer, oldB As Short
        If Bai = 1 Then tmpGR.Dispose() : tmpBM.Dispose() : Exit Sub
        SSX = CShort(MapSizX / Bai) : SSY = CShort(MapSizY / Bai)
        SX = CShort((MapSizX - SSX) / 2) : SY = CShort((MapSizY - SSY) / 2)
        ' A difference between XE/YN and MxE/MyN becomes a pixel shift by dividing by Xpc/Ypc and
        ' Bai. XE/YN are then synced to MxE/MyN, so the shift is applied only once.
        If XE <> MxE Or YN <> MyN Then
            SpX = (XE - MxE) / Xpc / Bai : SpY = (YN - MyN) / Ypc / Bai : XE = MxE : YN = MyN
        End If
        ' Errors from drawing or disposing are ignored, so the new bitmap is installed even if the
        ' draw fails.
        On Error Resume Next
        tmpGR.DrawImage(LspImage, SX + SpX, SY - SpY, SSX, SSY)
        ' The old image is disposed only after it has been drawn. Panel1 and Picture1 then share
        ' the one new Bitmap object, so disposing either background disposes both.
        LspImage.Dispose()
        tmpGR.Dispose()
        Panel1.BackgroundImage = tmpBM                               ' 背景に設定
        Picture1.BackgroundImage = Panel1.BackgroundImage
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Stretches the area under Shape2 on the current background to fill a whole new MapSizX by
    ''' MapSizY bitmap.
    ''' </summary>
    Public Sub 拡大()
        If Panl_ST = 0 Then Exit Sub
        Dim tmpBM As New Bitmap(MapSizX, MapSizY)
        Dim tmpGR As Graphics = Graphics.FromImage(tmpBM)
        Dim LspImage As Image = Panel1.BackgroundImage ' イメージ
        Dim SSX, SSY, SX, SY As Short
        Dim SpX, SpY As Short
        Dim i, j As Short
        Dim Ksft As Integer, oldB As Short
        Dim RctDes As Rectangle 'イメージ先の作成
        Dim RctSrc As Rectangle

        RctSrc.X = Shape2.Left
        RctSrc.Y = Shape2.Top
        RctSrc.Width = Shape2.Width
        RctSrc.Height = Shape2.Height
        RctDes.X = 0 : RctDes.Y = 0
        RctDes.Width = MapSizX : RctDes.Height = MapSizY

        '今は最適でない
        On Error Resume Next
        tmpGR.DrawImage(LspImage, RctDes, RctSrc, GraphicsUnit.Pixel)
        tmpGR.Dispose()
        ' The new bitmap is installed before the old image is disposed, and both controls end up
        ' sharing it, as in 縮小.
        Picture1.BackgroundImage = tmpBM                               ' 背景に設定
        Panel1.BackgroundImage = Picture1.BackgroundImage
        LspImage.Dispose()
        On Error GoTo 0
    End Sub
    Private Sub _Epaste_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Epaste_0.Click

    End Sub

    Private Sub _Epaste_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Epaste_1.Click

    End Sub

    ''' <summary>
    ''' Lays the visible panels out right to left at y=30. Xpos starts as a 10-pixel margin and
    ''' grows by each visible panel's width before that panel is placed. With Me.Width=1000, a
    ''' visible Frame3 of width 200 goes to x=790, and a following Frame8 of width 150 goes to
    ''' x=640. Hidden panels take no space, and the order of the If lines sets their order from the
    ''' right edge.
    ''' </summary>
    Public Sub フレーム()

        Dim Xpos As Short

        Xpos = 10
        If Frame3.Visible = True Then Xpos = Xpos + Frame3.Width : Frame3.Location = New Point(Me.Width - Xpos, 30)
        If Frame8.Visible = True Then Xpos = Xpos + Frame8.Width : Frame8.Location = New Point(Me.Width - Xpos, 30)
        If Frame9.Visible = True Then Xpos = Xpos + Frame9.Width : Frame9.Location = New Point(Me.Width - Xpos, 30)
        If Frame10.Visible = True Then Xpos = Xpos + Frame10.Width : Frame10.Location = New Point(Me.Width - Xpos, 30)
        If Frame11.Visible = True Then Xpos = Xpos + Frame11.Width : Frame11.Location = New Point(Me.Width - Xpos, 30)
        If Frame12.Visible = True Then Xpos = Xpos + Frame12.Width : Frame12.Location = New Point(Me.Width - Xpos, 30)

        If Frame5.Visible = True Then Xpos = Xpos + Frame5.Width : Frame5.Location = New Point(Me.Width - Xpos, 30)
        If Frame6.Visible = True Then Xpos = Xpos + Frame6.Width : Frame6.Location = New Point(Me.Width - Xpos, 30)
        If Frame7.Visible = True Then Xpos = Xpos + Frame7.Width : Frame7.Location = New Point(Me.Width - Xpos, 30)
        If Frame13.Visible = True Then Xpos = Xpos + Frame13.Width : Frame13.Location = New Point(Me.Width - Xpos, 30)
        If Frame14.Visible = True Then Xpos = Xpos + Frame14.Width : Frame14.Location = New Point(Me.Width - Xpos, 30)
        If Frame15.Visible = True Then Xpos = Xpos + Frame15.Width : Frame15.Location = New Point(Me.Width - Xpos, 30)
        If Frame16.Visible = True Then Xpos = Xpos + Frame16.Width : Frame16.Location = New Point(Me.Width - Xpos, 30)
        If Frame17.Visible = True Then Xpos = Xpos + Frame17.Width : Frame17.Location = New Point(Me.Width - Xpos, 30)
        If GroupBox1.Visible = True Then Xpos = Xpos + GroupBox1.Width : GroupBox1.Location = New Point(Me.Width - Xpos, 30)
        If GroupBox3.Visible = True Then Xpos = Xpos + GroupBox3.Width : GroupBox3.Location = New Point(Me.Width - Xpos, 30)

        If Frame18.Visible = True Then Xpos = Xpos + Frame18.Width : Frame18.Location = New Point(Me.Width - Xpos, 30)

    End Sub
End Class
