' Menu handlers for the map form that switch overlay layers on and off, load each layer's data
' file the first time it is needed, and print the composed map. Most layer toggles follow one
' pattern: turning a layer off clears Picture1.Image and redraws everything through JyusouHyouji;
' turning it on loads data when its count (ArDtN, HiDtn, LoDtn, KaiDtn, TrDtN) is still zero, then
' draws with a layer routine and refreshes Picture1 if MapSiz is large enough. A zero count means
' "not loaded yet", so error paths reset it to zero so the next click retries. HiPrnt_Click
' composes the chosen layers into Picture4 and then starts a PrintDocument whose PrintPage
' handler, pd_PrintPage, scales Picture4 to the page margins. The shared PageNumber field decides
' whether that handler prints one page or splits the image across two.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Partial Friend Class Form2
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Fallback value written into Text2 by HihColor_Click when Text2 holds zero or nothing
    ''' numeric.
    ''' </summary>
    Dim SelFed As Integer
    ''' <summary>
    ''' Elements 0 to 9 are hidden by Hih_Click and HiLo_Click, so the array must hold at least ten
    ''' lines before those handlers run.
    ''' </summary>
    Public Line3 As Module1.Line()

    ''' <summary>
    ''' Hides Frame3 and Frame6 and clears their menu checks first, so Frame10 is never shown
    ''' together with them. Frame10 and the HeimenXY check then toggle together. フレーム() runs
    ''' afterwards so the layout follows the new visibility. The paste hint is shown on every click,
    ''' whether the frame opens or closes.
    ''' </summary>
    Public Sub HeimenXY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HeimenXY.Click
		Frame3.Visible = False	'系内接続確認
        ENo.Checked = Frame3.Visible
        Frame6.Visible = False	'Ｘ・Ｙ座標表示
		KNoJp.Checked = False
		If HeimenXY.Checked = False Then
			Frame10.Visible = True
			HeimenXY.Checked = True
			Text6.Item(0).Focus()
		Else
			Frame10.Visible = False
			HeimenXY.Checked = False
		End If
		フレーム()
        MsgBox("Excelからの貼り付けは３つのセルを選択コピーし、系番号に張り付けると自動で分離します。")
    End Sub
    Public Sub Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Help.Click
        ' Index 0 picks its page by CommandL: "-G", or any "F" anywhere in it, selects the first
        ' address. Indexes above 3 do nothing.
        Dim Index As Short = Help.GetIndex(eventSender)
        If Index = 0 Then
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                Google.UrlOpen("http://www.maker.example/Harm/Soft/SelveVikMap.htm")
            Else
                Google.UrlOpen("https://portal.customer.example/sites/ha/1650350_grp/DL_Release/DocLib2/Soft/SelveVikMap.htm")
            End If
        ElseIf Index = 1 Then
            Google.UrlOpen("https://portal.customer.example/sites/ha/1650350_grp/DL_Release/DocLib2/Soft/SelveVikMap.files/QM/QM.htm")
        ElseIf Index = 2 Then
            Google.UrlOpen("https://portal.customer.example/sites/hb/6051200_grp/003/Pages/ninsyo.aspx")
        ElseIf Index = 3 Then
            Google.UrlOpen("https://weather.yahoo.co.jp/weather/zoomradar/")
        End If
    End Sub
	Public Sub HiAr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HiAr.Click
		Dim Num As Short 'Sonota.datからデータを読む
		
		If HiAr.Checked = True Then
			HiAr.Checked = False
			Picture1.Image = Nothing
			JyusouHyouji()
		Else
			HiAr.Checked = True '耐雷素子
			' This is only a warning. The check stays on and the data still loads, but drawing is
			' skipped further down while MapSiz is below 4.
			If MapSiz < 4 Then
				Num = MsgBox("耐雷設備の表示は『1/10万』以上です。", MsgBoxStyle.OKOnly, "表示サイズの確認")
			End If
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			' Any failure while reading the file lands in LodErr, which resets ArDtN to 0 so a
			' later click tries the load again.
			On Error GoTo LodErr
			If ArDtN = 0 Then
				Dim d As String
				' HiChk = 1 reads from HiPas; any other value reads from DefltPas.
				If HiChk = 1 Then
					d = HiPas & "\"
				Else
					d = DefltPas & "\"
				End If
                ' In "-G"/F mode a missing local file is fetched with G_Open and then read. If the
                ' file already exists, T3m 0 calls B_Open and T3m 2 leaves the handler; both
                ' return before reading or drawing.
                If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                    If Dir(d & "Sonota.dat") = "" Then
                        G_Open(SitenCx, "Sonota.dat")
                    Else
                        If T3m = 0 Then
                            B_Open(SitenCx, "Sonota.dat")
                            Exit Sub
                        ElseIf T3m = 2 Then
                            Exit Sub
                        End If
                    End If
                End If
                FileOpen(56, d & "Sonota.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                ' The file holds the count first, then Arxy, then Arshy. Each array FileGet reads
                ' as many elements as the ReDim made. For example, a count of 3 gives Arxy indexes
                ' 0..7 (8 values) and Arshy indexes 0..3.
                FileGet(56, ArDtN)
                ReDim Arxy(1 + 2 * ArDtN)
                ReDim Arshy(ArDtN)
                FileGet(56, Arxy)
                FileGet(56, Arshy)
                FileClose(56)
            End If
            ' The handler is cleared here so that errors raised while drawing are not reported as
            ' a missing Sonota.dat.
            Err.Clear()
			On Error GoTo 0
            If MapSiz >= 4 Then
                HiArPr()
                Picture1.Refresh()
            End If
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Exit Sub
LodErr: 
			Me.Cursor = System.Windows.Forms.Cursors.Default
			FileClose(56)
			ArDtN = 0
			Num = MsgBox("その他機器データ(Sonota.dat)が見つかりません。" & Chr(13) & "設定で配電線データのパスを確認してください。", MsgBoxStyle.OKOnly, "ファイルの確認")
			Err.Clear()
		End If
	End Sub
	Public Sub Hih_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Hih.Click
		Dim Num As Short
		
		If Hih.Checked = True Then
			Picture1.Image = Nothing
			Hih.Checked = False
			JyusouHyouji()
			HiWN = -1
		Else
			Hih.Checked = True
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			' KouLood is called only while HiDtn is zero; after a successful load, the lines are
			' reused on later toggles.
			If HiDtn = 0 Then KouLood()
			' The handler is switched on and straight off again. The only route to LodErr_Renamed
			' is therefore a HiDtn that is still zero after loading.
			On Error GoTo LodErr_Renamed
            Err.Clear()
			On Error GoTo 0
			If HiDtn = 0 Then GoTo LodErr_Renamed
			' Colour mode 8 draws at any scale; every other mode needs MapSiz above 3.
			If Hih.Checked And (MapSiz > 3 Or HihCol = 8) Then
                HiKouPr()
                Picture1.Refresh()
            End If
			Me.Cursor = System.Windows.Forms.Cursors.Default
			' Kisuu(0) is offered only while at least one of the three line layers is on and
			' MapSiz exceeds 5. Otherwise it is unchecked, Frame8 is hidden and the ten Line3
			' markers are hidden.
			If (Hih.Checked Or HiLo.Checked Or 本柱ToolStripMenuItem.Checked) And MapSiz > 5 Then
				Kisuu.Item(0).Enabled = True
			Else
				Kisuu.Item(0).Enabled = False
				Kisuu.Item(0).Checked = False
				Frame8.Visible = False
				Dim i As Short
				For i = 0 To 9
					Line3(i).Visible = False
				Next 
			End If
			フレーム()
			Exit Sub
			
LodErr_Renamed: 
			FileClose(56)
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Num = MsgBox("高圧線データが見つかりません。" & Chr(13) & "設定で配電線データのパスを確認してください。", MsgBoxStyle.OKOnly, "ファイルの確認")
			Err.Clear()
		End If
	End Sub
	Public Sub HihColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HihColor.Click
		Dim Index As Short = HihColor.GetIndex(eventSender)

		' Behaves like a radio group: the previously selected HihCol item is unchecked. HihCol
		' must therefore already be a valid index into HihColor.
		HihColor.Item(HihCol).Checked = False
        HihColor.Item(Index).Checked = True
		HihCol = Index
		
		' And binds tighter than Or, so this reads (3 <= Index < 8) Or KaiColor >= 3 Or Index >
		' 13. For example, Index 10 with KaiColor 0 hides Frame5, while Index 14 shows it.
		If Index >= 3 And Index < 8 Or KaiColor >= 3 Or Index > 13 Then
			Frame5.Visible = True
			Text2.Focus()
            If Val(Text2.Text) = 0.0# Then Text2.Text = SelFed
			
		Else
			Frame5.Visible = False
			' TEIDEN is disabled only on the hiding branch; showing Frame5 leaves its state
			' unchanged.
			TEIDEN.Enabled = False
		End If
		Picture1.Image = Nothing
		フレーム()
		JyusouHyouji()
	End Sub
	Public Sub HiKai_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HiKai.Click
		Dim Index As Short = HiKai.GetIndex(eventSender)
		
		' The test uses the state before this click. When either item is already on, the clicked
		' item is toggled and everything is redrawn. When both are off, the clicked item is
		' switched on, data is loaded if needed, and only HiKaiPr draws.
		If (HiKai.Item(0).Checked Or HiKai.Item(1).Checked) Then
            Picture1.Image = Nothing
            If HiKai.Item(Index).Checked = True Then
                HiKai.Item(Index).Checked = False
            Else
                HiKai.Item(Index).Checked = True
            End If
            JyusouHyouji()
        Else
            If HiKai.Item(Index).Checked = True Then
                HiKai.Item(Index).Checked = False
            Else
                HiKai.Item(Index).Checked = True
            End If
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            If KaiDtn = 0 Then
                KaiLood_N()
                ' KNoJp becomes available only after the data has been loaded once.
                KNoJp.Enabled = True
            End If
            HiKaiPr()
            Picture1.Refresh()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub
	Public Sub HiLo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HiLo.Click
		Dim Nn As Short
		
		If HiLo.Checked = True Then
			Picture1.Image = Nothing
			HiLo.Checked = False
            Kisuu.Item(1).Enabled = False
            JyusouHyouji()
        Else
            ' Kisuu(1) is enabled only when HiChk is 1, and it is disabled again when the layer is
            ' switched off.
            If HiChk = 1 Then Kisuu.Item(1).Enabled = True
            HiLo.Checked = True
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            If LoDtn = 0 Then HiLoLode()
            Err.Clear()
			On Error GoTo 0
			' Low-voltage lines are drawn by the same HiKouPr as high-voltage lines. Because HiLo
			' was just checked, the message appears exactly when MapSiz is 5 or less.
			If HiLo.Checked And MapSiz > 5 Then
                HiKouPr()
                Picture1.Refresh()
            Else
				Nn = MsgBox("低圧線の表示は『1/25,000』以上です。", MsgBoxStyle.OKOnly, "表示サイズの確認")
			End If
			Me.Cursor = System.Windows.Forms.Cursors.Default
			If (Hih.Checked Or HiLo.Checked Or 本柱ToolStripMenuItem.Checked) And MapSiz > 5 Then
				Kisuu.Item(0).Enabled = True
			Else
				Kisuu.Item(0).Enabled = False
				Kisuu.Item(0).Checked = False
				Frame8.Visible = False
				フレーム()
				Dim i As Short
				For i = 0 To 9
					Line3(i).Visible = False
				Next 
			End If
			' Frame11 needs all three: the shared-earth circle option, the earth layer, and MapSiz
			' of at least 7.
			If 共同接地管理円.Checked And MapSiz >= 7 And Earth.Checked Then
				Frame11.Visible = True
				フレーム()
			End If
		End If
	End Sub
	Public Sub HiPrnt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HiPrnt.Click
		Dim Index As Short = HiPrnt.GetIndex(eventSender)
        Dim Img As Image
        Dim Img2 As Size
		Dim myDocument As PrintDocument
		Dim myPrinterMargins As Margins
		Dim MyPrintDialog As PrintDialog
		Dim MyGraphic As System.Drawing.Graphics
		Dim MyBitmap As Bitmap
		Dim Img3 As System.Drawing.Graphics
		Dim Gra As System.Drawing.Graphics
		Dim GrC1, GrC2 As Rectangle
        PageNumber = 0
		
        ' Indexes 0 and 1 stack layers in Picture4 at MapSizX by MapSizY. The base is Panel1's
        ' background, or Picture1's when Check1 is on. Picture1's background is drawn again when
        ' any imported map is active, and Picture1.Image (the drawn lines) goes on top.
        If Index <= 1 Then
            Picture4.Image = Nothing
            Picture4.Height = MapSizY
            Picture4.Width = MapSizX
            Img3 = AutoGraphics(Picture4)
            If Check1.Checked = False Then
                Img3.DrawImage(Panel1.BackgroundImage, New Rectangle(New Point(0, 0), Picture4.Size))
            Else
                Img3.DrawImage(Picture1.BackgroundImage, New Rectangle(New Point(0, 0), Picture4.Size))
            End If
            If DroMap.Checked Or 地番図取り込みToolStripMenuItem.Checked Or TMap_Cx > 0 Or Haza_Cx > 0 Then
                Img3.DrawImage(Picture1.BackgroundImage, New Rectangle(New Point(0, 0), Picture4.Size))
            End If
            Img3.DrawImage(Picture1.Image, New Rectangle(New Point(0, 0), Picture4.Size))
            'ラベルを絵にする
            LabelPrint()
            If Index = 1 Then
                ' Index 1 also copies one visible inset into the bottom right corner. Picture3 is
                ' drawn at double size and lifted 100 pixels; otherwise Picture2_0 (only when
                ' Picture2_1 is hidden) or Picture2_1 at its own size.
                If Picture3.Visible = True Then
                    Img2.Height = Picture3.Height * 2
                    Img2.Width = Picture3.Width * 2
                    Img3.DrawImage(Picture3.Image, New Rectangle(New Point(Picture4.ClientRectangle.Width - Picture3.ClientRectangle.Width * 2, Picture4.ClientRectangle.Height - Picture3.ClientRectangle.Height * 2 - 100), Img2))
                ElseIf Picture2_0.Visible = True And Picture2_1.Visible = False Then
                    Img3.DrawImage(Picture2_0.Image, New Rectangle(New Point(Picture4.ClientRectangle.Width - Picture2_0.ClientRectangle.Width, Picture4.ClientRectangle.Height - Picture2_0.ClientRectangle.Height), Picture2_0.Size))
                ElseIf Picture2_1.Visible = True Then
                    Img3.DrawImage(Picture2_1.Image, New Rectangle(New Point(Picture4.ClientRectangle.Width - Picture2_1.ClientRectangle.Width, Picture4.ClientRectangle.Height - Picture2_1.ClientRectangle.Height), Picture2_1.Size))
                End If
            End If
            Img3.Dispose()
        ElseIf Index = 2 Then
            ' Index 2 prints the middle half of the width. With MapSizX 1600, the source is x 400
            ' to 1200, copied into an 800-wide bitmap. Only the background layers are copied here.
            MyBitmap = New Bitmap(CShort(MapSizX / 2), MapSizY)
            MyGraphic = Graphics.FromImage(MyBitmap)
            Img = Panel1.BackgroundImage
            Picture4.Image = Nothing
            Picture4.Height = MapSizY
            Picture4.Width = MapSizX / 2
            Gra = AutoGraphics(Picture4)
            GrC1 = New Rectangle(MapSizX / 4, 0, MapSizX / 2, MapSizY)
            GrC2 = New Rectangle(0, 0, MapSizX / 2, MapSizY)
            If Check1.Checked = False Then
                MyGraphic.DrawImage(Panel1.BackgroundImage, GrC2, GrC1, GraphicsUnit.Pixel)
            Else
                MyGraphic.DrawImage(Picture1.BackgroundImage, GrC2, GrC1, GraphicsUnit.Pixel)
            End If
            If DroMap.Checked Or 地番図取り込みToolStripMenuItem.Checked Or TMap_Cx > 0 Or Haza_Cx > 0 Then
                MyGraphic.DrawImage(Picture1.BackgroundImage, GrC2, GrC1, GraphicsUnit.Pixel)
            End If
            Picture4.Image = MyBitmap
            MyGraphic.Dispose()
        ElseIf Index >= 3 Then
            ' Index 3 and above double Picture4's height. The top half receives the map and the
            ' pole number text; the bottom half is filled below from an external PNG.
            Dim cdnm As String = "電柱No.:"
            cdnm = cdnm & DentyuNo(CDbl(MxE), CDbl(MyN))
            Dim Fnt As Font = New Font("ＭＳ Ｐゴシック", 40)
            Dim Brs As Brush = New SolidBrush(Color.Black)
            Dim FileN As String
            Dim MachC As Short
            Picture4.Image = Nothing
            Picture4.Height = MapSizY * 2
            Picture4.Width = MapSizX
            Img3 = AutoGraphics(Picture4)
            If Check1.Checked = False Then
                Img3.DrawImage(Panel1.BackgroundImage, New Rectangle(New Point(0, 0), Panel1.Size))
            Else
                Img3.DrawImage(Picture1.BackgroundImage, New Rectangle(New Point(0, 0), Panel1.Size))
            End If
            If DroMap.Checked Or 地番図取り込みToolStripMenuItem.Checked Or TMap_Cx > 0 Or Haza_Cx > 0 Then
                Img3.DrawImage(Picture1.BackgroundImage, New Rectangle(New Point(0, 0), Panel1.Size))
            End If
            Img3.DrawImage(Picture1.Image, New Rectangle(New Point(0, 0), Panel1.Size))
            '電柱No.の出力
            Img3.DrawString(cdnm, Fnt, Brs, 0, 30)
            ' The request name encodes the scaled coordinates, the map size and Sizu-1 in hex. For
            ' example, MxE 135.5, MyN 34.25, an 800x600 map and Sizu 11 give
            ' "13550000&3425000&800&600&L&A&0".
            FileN = Int(MxE * 100000.0#) & "&" & Int(MyN * 100000.0#) & "&" & CStr(MapSizX) & _
                                   "&" & CStr(MapSizY) & "&L&" & Hex(Sizu - 1) & "&0"
            ' Opening and closing the file creates an empty .PMAP request in SVDir; a matching
            ' .PNG is then expected under the same name.
            FileOpen(56, SVDir & FileN & ".PMAP", OpenMode.Binary)
            FileClose(56)
            ' Polls for up to 50 Timer3 periods, pumping messages while the timer stays enabled. A
            ' PNG counts only once it exceeds 1000 bytes, so a partly written file is passed over.
            Do While MachC < 50
                Timer3.Enabled = True
                Do While Timer3.Enabled = True
                    System.Windows.Forms.Application.DoEvents()
                Loop
                MachC = MachC + 1
                Dim PNGF As String = Dir(SVDir & FileN & ".PNG")
                If PNGF <> "" Then
                    If FileLen(SVDir & FileN & ".PNG") > 1000 Then
                        Dim Img4 As Image
                        Img4 = CreateImage(SVDir & FileN & ".PNG")
                        Kill(SVDir & FileN & ".PNG")
                        Timer3.Enabled = False
                        ' The PNG fills the lower half. The red cross marks its centre, at
                        ' (MapSizX/2, MapSizY*1.5), with arms 30 pixels long.
                        Img3.DrawImage(Img4, 0, MapSizY, Img4.Width, Img4.Height)
                        Dim Pen1 As Pen = New Pen(Color.Red, 4)
                        Img3.DrawLine(Pen1, CSng(MapSizX / 2), CSng(MapSizY * 1.5 - 30), CSng(MapSizX / 2), CSng(MapSizY * 1.5 + 30))
                        Img3.DrawLine(Pen1, CSng(MapSizX / 2 - 30), CSng(MapSizY * 1.5), CSng(MapSizX / 2 + 30), CSng(MapSizY * 1.5))
                        Exit Do
                    End If
                End If
            Loop
            Img3.Dispose()
        End If
		
		myDocument = New PrintDocument
		myPrinterMargins = New Margins(50, 10, 10, 10)
		myDocument.DefaultPageSettings.Margins = myPrinterMargins
		' Indexes 2 and 3 print in portrait; all others print in landscape.
		If Index < 2 Or Index > 3 Then myDocument.DefaultPageSettings.Landscape = True
		AddHandler myDocument.PrintPage, AddressOf Me.pd_PrintPage
		MyPrintDialog = New PrintDialog
		MyPrintDialog.UseEXDialog = True
		MyPrintDialog.Document = myDocument
		If MyPrintDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
			'が押されたとき
            If Index = 4 Then PageNumber = 1
            		
			myDocument.Print()
		End If
		
	End Sub
	Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
		' 領域指定用
        Dim rect As Rectangle = e.MarginBounds
        Dim Img As Image
        Dim MyBitmap As Bitmap
        Dim MyGraphic As System.Drawing.Graphics
        Dim GrC1, GrC2 As Rectangle
		
		' Fits the image inside the margins while keeping its aspect ratio. For example, a
		' 1600x1200 image on 1040x740 margins has the smaller ratio (1.33 < 1.41), so it is
		' printed 740 high and 986 wide.
		If PageNumber = 0 Then
			'幅/高さの大きい方で、余白に合わせる。
			If (Picture4.Width / Picture4.Height) > (e.MarginBounds.Width / e.MarginBounds.Height) Then
				rect.Width = e.MarginBounds.Width
				rect.Height = rect.Width * Picture4.Height / Picture4.Width
			Else
				rect.Height = e.MarginBounds.Height
				rect.Width = rect.Height * Picture4.Width / Picture4.Height
			End If
			e.Graphics.DrawImage(Picture4.Image, rect)
			e.HasMorePages = False
            Picture4.Image = Nothing
        ElseIf PageNumber = 1 Then
            MyBitmap = New Bitmap(Picture4.Width, Picture4.Height \ 2)
            MyGraphic = Graphics.FromImage(MyBitmap)
            Img = Picture4.Image
            ' Picture4's height is halved before the rectangles are built. Both the top-half copy
            ' and the aspect fit use that half height, and so does the next page.
            Picture4.Height = Picture4.Height / 2
            GrC2 = New Rectangle(0, 0, Picture4.Width, Picture4.Height)
            GrC1 = New Rectangle(0, 0, Picture4.Width, Picture4.Height)
            MyGraphic.DrawImage(Img, GrC1, GrC2, GraphicsUnit.Pixel)
            Picture4.Image = MyBitmap
            If (Picture4.Width / Picture4.Height) > (e.MarginBounds.Width / e.MarginBounds.Height) Then
                rect.Width = e.MarginBounds.Width
                rect.Height = rect.Width * Picture4.Height / Picture4.Width
            Else
                rect.Height = e.MarginBounds.Height
                rect.Width = rect.Height * Picture4.Width / Picture4.Height
            End If
            e.Graphics.DrawImage(Picture4.Image, rect)
            ' After the top half is printed, the bottom half (source y = the new height) is copied
            ' over the same bitmap. The next PrintPage call, with PageNumber 2, prints it.
            e.HasMorePages = True
            PageNumber = 2
            MyGraphic.DrawImage(Img, New Rectangle(0, 0, Picture4.Width, Picture4.Height), New Rectangle(0, Picture4.Height, Picture4.Width, Picture4.Height), Drawing.GraphicsUnit.Pixel)
            Picture4.Image = MyBitmap
            MyGraphic.Dispose()
            Img.Dispose()
        ElseIf PageNumber = 2 Then
			If (Picture4.Width / Picture4.Height) > (e.MarginBounds.Width / e.MarginBounds.Height) Then
				rect.Width = e.MarginBounds.Width
				rect.Height = rect.Width * Picture4.Height / Picture4.Width
			Else
				rect.Height = e.MarginBounds.Height
				rect.Width = rect.Height * Picture4.Width / Picture4.Height
			End If
			e.Graphics.DrawImage(Picture4.Image, rect)
            e.HasMorePages = False
            ' Resets to a single page and releases the image once the second page is done.
            PageNumber = 0
            Picture4.Image = Nothing
        End If
	End Sub
	
	Public Sub HiTr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HiTr.Click
		Dim Num As Short 'Toransu.datからデータを読む
		
		If HiTr.Checked = True Then
			HiTr.Checked = False
			Picture1.Image = Nothing
			JyusouHyouji()
		Else
			HiTr.Checked = True
			' This is only a warning. Drawing below still runs from MapSiz 4 upwards.
			If MapSiz < 5 Then
				Num = MsgBox("変圧器の表示は『1/5万』以上です。", MsgBoxStyle.OKOnly, "表示サイズの確認")
			End If
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			On Error GoTo LodErr
			If TrDtN = 0 Then
				Dim d As String
				If HiChk = 1 Then
					d = HiPas & "\"
				Else
					d = DefltPas & "\"
				End If
                ' Unlike HiAr_Click, G_Open is called in "-G"/F mode even when Toransu.dat already
                ' exists locally.
                If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                    G_Open(SitenCx, "Toransu.dat")
                End If
                FileOpen(56, d & "Toransu.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                ' The file holds the count, then six arrays in this order. Trxy, TrYo, TrSeiz and
                ' TrKanri hold 2N+2 values; TrFedNo and TrTap hold N+1. Reading a different order
                ' or size would misalign every later array.
                FileGet(56, TrDtN)
                ReDim Trxy(1 + 2 * TrDtN)
                ReDim TrYo(1 + 2 * TrDtN)
                ReDim TrFedNo(TrDtN)
                ReDim TrTap(TrDtN)
                ReDim TrSeiz(1 + 2 * TrDtN)
                ReDim TrKanri(1 + 2 * TrDtN)
                FileGet(56, Trxy)
                FileGet(56, TrYo)
                FileGet(56, TrFedNo)
                FileGet(56, TrTap)
                FileGet(56, TrSeiz)
                FileGet(56, TrKanri)
                FileClose(56)
            End If
            Err.Clear()
            ' A file that reads a zero count is treated like a missing file and shows the same
            ' message.
            If TrDtN = 0 Then GoTo LodErr
            On Error GoTo 0
            If HiTr.Checked And MapSiz >= 4 Then HiTrPr()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
LodErr: 
            Me.Cursor = System.Windows.Forms.Cursors.Default
            FileClose(56)
            TrDtN = 0
            Num = MsgBox("変圧器データ(Toransu.dat)が見つかりません。" & Chr(13) & "設定で配電線データのパスを確認してください。", MsgBoxStyle.OKOnly, "ファイルの確認")
            Err.Clear()
        End If
    End Sub
	Public Sub HiWid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HiWid.Click
		Dim Index As Short = HiWid.GetIndex(eventSender)
		
		If HiWid.Item(Index).Checked = False Then
			HiWid.Item(Index).Checked = True
			' The two items are exclusive: (Index + 1) Mod 2 maps 0 to 1 and 1 to 0. Clicking the
			' checked item only unchecks it, leaving both off.
			HiWid.Item(((Index + 1) Mod 2)).Checked = False
		Else
			HiWid.Item(Index).Checked = False
		End If
		Picture1.Image = Nothing
		JyusouHyouji()
    End Sub
End Class
