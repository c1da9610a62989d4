' Handles layout, file loading and display-mode switching for a map form whose drawing state lives
' in shared variables such as GR3D, MapSiz, RaiN, RaiDt, Xpc and Ypc. Resizing chooses a map-size
' option from client-area thresholds and then pins overlay pictures and labels to the window
' edges. The lightning-load handler parses fixed-width text lines into the growing RaiDt array and
' resets the time scrollbar to match. The mode and color handlers enable or disable Option1
' choices, recompute the per-pixel degree scale and the scale shapes, or draw a legend into
' Picture3. Most handlers end by calling JyusouHyouji to redraw with the updated state.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math

Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Only the first matching branch of the If/ElseIf chain runs. For example, a 2500x1000 client
	''' area with MapBic(3) unchecked and HPojisyon(0) = 0 takes the first branch and clicks
	''' MapBic(3), but only if that item is enabled.
	''' </summary>
	Public Sub Form2_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Until 全社外 is nonzero, every resize is ignored, including any resize raised while the
        ' form is still being built.
        If 全社外 = 0 Then Exit Sub
        Dim i As Short
		If (Me.ClientRectangle.Width > 2400 Or Me.ClientRectangle.Height > 1800) And (MapBic(3).Checked = False) And (HPojisyon(0) = 0) Then
			If MapBic(3).Enabled = True Then
				Call MapBic_Click(MapBic.Item(3), New System.EventArgs())
			End If
		ElseIf (Me.ClientRectangle.Width > 2400 Or Me.ClientRectangle.Height > 1800) And HPojisyon(4) < 4000 And HPojisyon(0) = 1 Then
			Call MapBic_Click(MapBic.Item(3), New System.EventArgs())
			HPojisyon(4) = 4000 : HPojisyon(5) = 2400
			' The cached StatMap.png is deleted so that it is rebuilt at the new size. GR3D is
			' then restored from GR3Ds, which defaults to mode 4 when it is unset.
			If Dir(MyDir + "\StatMap.png") <> "" Then Kill(MyDir + "\StatMap.png")
			If GR3Ds = 0 Then GR3Ds = 4
			GR3D = GR3Ds
		ElseIf HPojisyon(4) = 4000 And MapSizX = 0 Then
			Call MapBic_Click(MapBic.Item(3), New System.EventArgs()) 'フレーム撤去　縮小処理
		ElseIf (Me.ClientRectangle.Width > 1500 Or Me.ClientRectangle.Height > 1100) And (MapBic(2).Checked = False) And (HPojisyon(0) = 0) Then
			If MapBic(2).Enabled = True Then
				Call MapBic_Click(MapBic.Item(2), New System.EventArgs())
			Else
				' Used when MapBic(2) cannot be clicked. The height is saved before WindowState is
				' set to Normal and then written back, and the window is moved to the top-left
				' corner at width 1550.
				Dim w As Short
				w = Me.Height
				Me.WindowState = System.Windows.Forms.FormWindowState.Normal
				Me.Height = w
				Me.Width = 1550
				Me.Top = 0
				Me.Left = 0
			End If
		ElseIf (Me.ClientRectangle.Width > 1100) And (MapBic(0).Checked = True) Then
			Call MapBic_Click(MapBic.Item(1), New System.EventArgs())
		ElseIf (MapBic(2).Checked = True) Then
			xPo = 1200
        End If

        ' Picture2_0, Picture2_1 and Picture3 are kept flush with the bottom-right corner of the
        ' client area.
        Picture2_0.Top = Me.ClientRectangle.Height - Picture2_0.Height
		Picture2_1.Top = Me.ClientRectangle.Height - Picture2_1.Height
		Picture2_0.Left = Me.ClientRectangle.Width - Picture2_0.Width
		Picture2_1.Left = Me.ClientRectangle.Width - Picture2_1.Width
		Picture3.Top = Me.ClientRectangle.Height - Picture3.Height
		Picture3.Left = Me.ClientRectangle.Width - Picture3.Width
        ' The title padding follows the window width: i = Width/3 - 170, capped at 231. A width of
        ' 900 gives i = 130, which adds 80 spaces between the first 60 title characters and the
        ' fixed suffix.
        i = Me.Width / 3 - 170
        If i > 231 Then i = 231
        ' Below i = 41 the title is left unchanged. Max(i - 50, 0) stops the space count from
        ' going negative when i is between 41 and 49.
        If i > 40 Then
            Me.Text = Mid(Me.Text, 1, 60) & Space(Max(i - 50, 0)) & "by N.Norrodor"
        End If
        ' Shifts Panel1 so that the larger Picture1 stays roughly centred. With Picture1 2000 wide
        ' and a 1000-wide client area, Left = 7 - 993/2, which rounds to about -490.
        Panel1.Left = 7 - (Picture1.Width - Me.ClientRectangle.Width - 7) / 2
		Panel1.Top = 50 - (Picture1.Height - Me.ClientRectangle.Height + 50) / 2
        Frame11.Left = Me.ClientRectangle.Width - 234
		' Panel1's offset is subtracted so that these controls stay near the bottom centre of the
		' form, and Label17 near its bottom right, wherever the panel has been shifted.
		PictureBox1.Left = Me.Width / 2 - 80 - Panel1.Left
		PictureBox1.Top = Me.Height - 60 - Panel1.Top
		PictureBox2.Left = Me.Width / 2 - 80 - Panel1.Left
		PictureBox2.Top = Me.Height - 60 - Panel1.Top
		Label17.Left = Me.Width - 200 - Label17.Width - Panel1.Left
		Label17.Top = Me.Height - 50 - Panel1.Top
		' フレーム is called last so that it works from the positions set above.
		Call フレーム()
    End Sub

    ''' <summary>
    ''' AEnd_Click runs before the save prompt. 座標保存 being enabled is what marks unsaved changes.
    ''' </summary>
    Private Sub Form2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call AEnd_Click(AEnd, New System.EventArgs())
        If 座標保存.Enabled = True Then
            Dim Dum As Short
            Dum = MsgBox("変更データが保存されていません。保存しますか？", MsgBoxStyle.YesNo, "データ保存の確認")
            ' Any answer other than No saves through ZureSave, showing the wait cursor meanwhile.
            ' After that, End terminates the whole application.
            If Dum <> vbNo Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Call ZureSave()
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If
            座標保存.Enabled = False
        End If
        End
    End Sub

    Public Sub FPrnt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

	'UPGRADE_WARNING: イベント FraiLoood.Click は Visual Basic .NET でもっとも頻繁に使用されるイベントにアタッチできるように、クラス モジュールに移動されました。'"ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword=6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
	Public Sub FraiLoood_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FraiLoood.Click
        ' Index 0 starts a fresh load by setting RaiN to -1. Any other index appends the new
        ' records after the existing ones.
        Dim Index As Short = FraiLoood.GetIndex(eventSender)
        Dim AL As String
        Dim OpenDlg As New System.Windows.Forms.OpenFileDialog
        With OpenDlg
            .Title = "フランクリン雷データの読み込み"
            .Filter = "テキスト ファイル|*.txt;*.log|すべてのファイル|*.*"
        End With
        If OpenDlg.ShowDialog() = DialogResult.OK Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' File number 1 is fixed. The Finally block closes it even if parsing throws partway
            ' through the file.
            FileOpen(1, OpenDlg.FileName, OpenMode.Input)
            Try
            If Index = 0 Then
                RaiN = -1 '入力はじめ
            End If
            Kako = 1
            NewDtF = 1
            Do Until EOF(1)         '最後までループ
                AL = LineInput(1)   '１レコード読み込み
                If Len(AL) = 94 Then
                    ' ReDim Preserve grows RaiDt by one element for each accepted line and keeps
                    ' the earlier records.
                    RaiN = RaiN + 1 : ReDim Preserve RaiDt(RaiN)
                    RaiDt(RaiN).Dt.DeTm = CDeL(Mid$(AL, 1, 19))
                    RaiDt(RaiN).Dt.N = NCint(Val(Mid$(AL, 31, 7)))
                    RaiDt(RaiN).Dt.E = ECint(Val(Mid$(AL, 39, 8)))
                    RaiDt(RaiN).Dt.I = CRaI(Val(Mid$(AL, 72, 6)))
                    ' Every loaded record gets T = 255.
                    RaiDt(RaiN).T = 255
                ElseIf Len(AL) = 54 Then    'ロケマチックのフォーマットデータ
                    RaiN = RaiN + 1 : ReDim Preserve RaiDt(RaiN)
                    RaiDt(RaiN).Dt.DeTm = CDeL(Mid$(AL, 1, 19))
                    RaiDt(RaiN).Dt.N = NCint(Val(Mid$(AL, 23, 7)))
                    RaiDt(RaiN).Dt.E = ECint(Val(Mid$(AL, 32, 8)))
                    RaiDt(RaiN).Dt.I = CRaI(Val(Mid$(AL, 40, 6)))
                    RaiDt(RaiN).T = 255
                End If
            Loop
            Finally
                FileClose(1)
            End Try
            ' If nothing was accepted on a fresh load, RaiN is still -1. The cursor is restored
            ' and the handler returns without touching the display.
            If RaiN < 0 Then Me.Cursor = System.Windows.Forms.Cursors.Default : Exit Sub
            Timer1.Enabled = False
            Me.Picture1.Image = Nothing
            Me.UALF_Men.Checked = False
            Call GrHyouge()
            Call JyusouHyouji()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Check3.Visible = True
            ' A WinForms scrollbar can reach at most Maximum - LargeChange + 1, so this setting
            ' makes RaiN the last reachable value.
            HScroll1.Maximum = RaiN + HScroll1.LargeChange - 1
            ' The label and ScrollTime always come from RaiDt(0), which after an appending load is
            ' the oldest existing record, not the first new one.
            Label2.Text = VB6.Format(CDeW(RaiDt(0).Dt.DeTm), "yy/mm/dd hh:mm")
            ScrollTime = CDeW(RaiDt(0).Dt.DeTm)
            HScroll1.Value = 0
        End If
    End Sub

	'UPGRADE_WARNING: イベント FSet.Click は Visual Basic .NET でもっとも頻繁に使用されるイベントにアタッチできるように、クラス モジュールに移動されました。'"ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword=6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
	Public Sub FSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FSet.Click
		Form1.Visible = False
		URLForm.Tag = 2
		' -MCont turns a VB True of -1 into 1 (Checked) and 0 into Unchecked. URLForm is then
		' shown modally with Tag 2.
		URLForm.Check1.CheckState = CType(-MCont, CheckState)
		URLForm.ShowDialog()
	End Sub

    ''' <summary>
    ''' Toggles the overlay: if it is shown, it is cleared and redrawn without it; otherwise it is
    ''' loaded and drawn.
    ''' </summary>
    Public Sub Fuka_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Fuka.Click     '2009/07/26
        If Fuka.Checked = True Then '2009/07/26
            Me.Picture1.Image = Nothing
            Fuka.Checked = False
            Call JyusouHyouji()
        Else    '表示していない場合
            Fuka.Checked = True
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Any error raised inside FukaLood jumps to Err_Renamed, which restores the cursor and
            ' reports that the load and household data could not be found.
            On Error GoTo Err_Renamed
            Call FukaLood()
            Err.Clear()
            On Error GoTo 0
            ' The overlay is drawn only when MapSiz is above 4; at smaller values it is loaded but
            ' not drawn.
            If Fuka.Checked = True And MapSiz > 4 Then
                Call FukaPR() '描画
            End If
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
        ' Exit Sub keeps the normal path from falling into the error handler below.
        Exit Sub
Err_Renamed:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Dim i As Short
        i = MsgBox("負荷・戸数データが見つかりません。" & Chr(13) & "設定で配電線データのパスを確認してください。", 0, "ファイルの確認")
        Err.Clear()
    End Sub

	'UPGRADE_WARNING: イベント G3D.Click は Visual Basic .NET でもっとも頻繁に使用されるイベントにアタッチできるように、クラス モジュールに移動されました。'"ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword=6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
	Public Sub G3D_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles G3D.Click
        Dim Index As Short = G3D.GetIndex(eventSender)
        Dim i4 As Short, RetF As Short
        Dim RenZa As Single
        ' The map-download menu item is enabled only for indexes 4 to 6, 8 and 9.
        If ((Index > 3) And (Index < 7)) Or (Index = 8) Or (Index = 9) Then '1:35000 , 2:25000                '3:15000等 20160104 オルソ
            表示範囲地図ダウンロードToolStripMenuItem.Enabled = True
        Else
            表示範囲地図ダウンロードToolStripMenuItem.Enabled = False
        End If
        ' Wcx is cleared only when the mode changes. Clicking the current mode again keeps Wcx,
        ' and that can skip the redraw further down.
        If GR3D <> Index Then Wcx = False       '二度押し防止
        G3D(GR3D).Checked = False : G3D(Index).Checked = True
        O_G3D = GR3D
        Label17.Visible = False '20160126 温州追加
        ' Index 2 clears the panel background and resets Panl_ST. It skips all option handling and
        ' the Hyouji2 redraw.
        If Index = 2 Then
            Panel1.BackgroundImageLayout = ImageLayout.None
            Panel1.BackgroundImage = Nothing
            Panl_ST = False '高速処理リセット
        Else
            ' Index 1 needs MapSiz between 1 and 4. If MapSiz is outside that range, a warning is
            ' shown, and when no mode was set yet (GR3D = 0) the handler stores 1 and returns
            ' early.
            If Index = 1 And (MapSiz < 1 Or MapSiz > 4) Then
                Dim DID As Short
                DID = MsgBox("立体表示は1/80万～1/" & 10 & "万の範囲です。", 0, "立体表示の確認")
                If GR3D = 0 Then GR3D = Index : Exit Sub
                For i4 = 9 To 11
                    Option1(i4).Enabled = True
                Next
            ElseIf Index = 0 And GR3D = 1 And (MapSiz < 1 Or MapSiz > 4) Then
                GR3D = Index : Exit Sub
            ElseIf ((Index > 3) And (Index < 7)) Or Index = 19 Or Index = 22 Or Index = 23 _
                Or Index >= 29 Then
                For i4 = 9 To 14 : Option1(i4).Enabled = True : Next
            ElseIf Index = 7 Then
                For i4 = 10 To 11 : Option1(i4).Enabled = False : Next
                Option1(12).Enabled = False : Option1(13).Enabled = False : Option1(14).Enabled = False
                If MapSiz > 8 Then Option1(8).Checked = True
            ElseIf Index = 12 Then
                For i4 = 9 To 10 : Option1(i4).Enabled = True : Next
                For i4 = 11 To 14 : Option1(i4).Enabled = False : Next
            ElseIf Index >= 8 Then
                For i4 = 9 To 11 : Option1(i4).Enabled = True : Next
                For i4 = 12 To 14 : Option1(i4).Enabled = False : Next
            End If
            ' In a single-line If, both statements after Else belong to the Else part, so DroMap
            ' is unchecked only when it is disabled.
            If Index > 3 Then DroMap.Enabled = True Else DroMap.Enabled = False : DroMap.Checked = False
            ' This second pass fixes Option1(12) to (13), and for some indexes the current
            ' selection. For example, Index 15 with Option1(14) checked disables 13 and moves the
            ' check to Option1(12). GR3D is set before the Checked change so that code reacting to
            ' that change sees the new mode.
            If (Index > 3) And (Index < 7) Or Index = 19 Or Index = 22 Or Index = 23 Or Index >= 29 Then
                Option1(12).Enabled = True : Option1(13).Enabled = True : Option1(14).Enabled = True
            ElseIf Index >= 14 And Index < 16 Then
                Option1(12).Enabled = True : Option1(13).Enabled = False
                If Option1(13).Checked = True Or Option1(14).Checked = True Then GR3D = Index : Option1(12).Checked = True
            ElseIf Index >= 16 And Index < 20 Then
                Option1(12).Enabled = True : Option1(13).Enabled = False
                If Option1(13).Checked = True Or Option1(14).Checked = True Then GR3D = Index : Option1(12).Checked = True
            ElseIf Index = 24 Then
                Option1(12).Enabled = True : Option1(13).Enabled = False
                If Option1(13).Checked = True Or Option1(14).Checked = True Then GR3D = Index : Option1(12).Checked = True
            ElseIf Index > 24 Then
                Option1(12).Enabled = True : Option1(13).Enabled = True
                If Option1(14).Checked = True Then GR3D = Index : Option1(13).Checked = True
            Else
                ' The fallback covers indexes up to 13 not matched above, such as 3 and 8 to 13.
                ' If 12, 13 or 14 was selected, the selection falls back to Option1(11).
                If Option1(12).Checked = True Or Option1(13).Checked = True Or Option1(14).Checked = True Then GR3D = Index : Option1(11).Checked = True
                Option1(12).Enabled = False : Option1(13).Enabled = False
            End If
            GR3D = Index
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Call Hyouji2(MapSiz)
            If 本柱ToolStripMenuItem.Checked = True Then WCPHPr()
        End If
        ' GR3D is set again here so that the Index 2 path, which skipped the block above, also
        ' records the new mode.
        GR3D = Index
        If GR3D = 29 Then MsgBox("過去にダウンロードしたデータを表示させるため、欠落箇所があります。")
        ' These are the base degree factors. Fixed values apply for MapTip 0, for GR3D above 1
        ' with Sizu below 4, or for PROMode 0. Modes 8 and above use 1. Otherwise the factors are
        ' divided by cos(latitude), so at MyN = 35 the X factor is 0.66/0.819, about 0.806.
        If MapTip = 0 Or (GR3D > 1 And Sizu < 4) Or PROMode = 0 Then
            X_Bay_Kjun = 0.82 : Y_Bay_Kjun = 0.7283333
        ElseIf GR3D >= 8 Then
            X_Bay_Kjun = 1 : Y_Bay_Kjun = 1
        Else
            X_Bay_Kjun = 0.66 / Cos(PI * MyN / 180)
            Y_Bay_Kjun = 0.533 / Cos(PI * MyN / 180)
        End If
        ' Degrees per pixel double with each step MapSiz falls below 8. For a factor of 1, MapSiz
        ' 8 gives 1/33600, about 2.98e-5, and MapSiz 6 gives four times that.
        Xpc = X_Bay_Kjun / 60 / 560 * (2 ^ (8 - MapSiz))
        Ypc = Y_Bay_Kjun / 60 / 560 * (2 ^ (8 - MapSiz))
        ' For Sizu 5 to 9, only Xpc is replaced. The constant equals 0.82/60/560, and it is
        ' latitude-corrected and divided by 1.125.
        If GR3D > 1 And Sizu > 4 And Sizu < 10 Then
            Xpc = 0.0000244047619047619 * (2 ^ (8 - MapSiz)) * 1 / Cos(PI * MyN / 180) / 1.125
        End If
        ' For modes above 3, both scales are replaced by the gap between adjacent MapX or MapY
        ' values at level MapSiz+7, divided by 256. TMeshi is enabled only in this case.
        If GR3D > 3 Then
            Dim MTX As Long, MTY As Long
            MTX = Int(lX(MxE, MapSiz + 7)) : MTY = Int(lY(MyN, MapSiz + 7))
            Ypc = (MapY(MTY, MapSiz + 7) - MapY(MTY + 1, MapSiz + 7)) / 256
            Xpc = (MapX(MTX + 1, MapSiz + 7) - MapX(MTX, MapSiz + 7)) / 256
            TMeshi.Enabled = True
        Else
            TMeshi.Enabled = False
        End If
        ' The redraw and the G_GIS call are skipped while Wcx is True.
        If Wcx = False Then Call JyusouHyouji() : RetF = G_GIS()
        ' Mode 4 shows PictureBox1, modes 5 to 7 show PictureBox2, and both also show Label17.
        ' Modes 14 to 19 and 22 upward show only Label17.
        If Index > 3 And Index < 8 Then
            If Index = 4 Then
                PictureBox1.Visible = True
            Else
                PictureBox2.Visible = True
            End If
            Label17.Visible = True
        ElseIf (GR3D >= 14 And GR3D < 20) Or GR3D >= 22 Then
            PictureBox1.Visible = False : PictureBox2.Visible = False
            Label17.Visible = True
        Else
            PictureBox1.Visible = False : PictureBox2.Visible = False : Label17.Visible = False
        End If
        ' RenZa is the number of km per degree of longitude at latitude MyN, for example about
        ' 91.0 at 35 degrees. The heights below use 111 km per degree of latitude.
        RenZa = 111.11 * Cos(MyN * CSng(PI) / 180)

        ' Shape1(0) to (2) become 0.4, 0.6 and 1 km boxes in pixels. Left and Top move by half the
        ' size change so that each centre stays put. With Xpc = 3e-5 and RenZa = 91, the 0.4 km
        ' width is about 146 pixels.
        Shape1(0).Left = Shape1(0).Left + (Shape1(0).Width - 0.4 / Xpc / RenZa) / 2
        Shape1(0).Width = 0.4 / Xpc / RenZa
        Shape1(0).Top = Shape1(0).Top + (Shape1(0).Height - 0.4 / Ypc / 111) / 2
        Shape1(0).Height = 0.4 / Ypc / 111
        Shape1(1).Left = Shape1(1).Left + (Shape1(1).Width - 0.6 / Xpc / RenZa) / 2
        Shape1(1).Width = 0.6 / Xpc / RenZa
        Shape1(1).Top = Shape1(1).Top + (Shape1(1).Height - 0.6 / Ypc / 111) / 2
        Shape1(1).Height = 0.6 / Ypc / 111
        Shape1(2).Left = Shape1(2).Left + (Shape1(2).Width - 1 / Xpc / RenZa) / 2
        Shape1(2).Width = 1 / Xpc / RenZa
        Shape1(2).Top = Shape1(2).Top + (Shape1(2).Height - 1 / Ypc / 111) / 2
        Shape1(2).Height = 1 / Ypc / 111
        ' Each label is placed 10 pixels left of its shape's centre and 5 pixels above its top.
        Label14.Item(0).Left = Shape1(0).Left + Shape1(0).Width / 2 - 10 : Label14.Item(0).Top = Shape1(0).Top - 5
        Label14.Item(1).Left = Shape1(1).Left + Shape1(1).Width / 2 - 10 : Label14.Item(1).Top = Shape1(1).Top - 5
        Label14.Item(2).Left = Shape1(2).Left + Shape1(2).Width / 2 - 10 : Label14.Item(2).Top = Shape1(2).Top - 5
        Shape1_Vew()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Epaste(0) is enabled only for mode 8 with Sizu 11. This handler never disables it again.
        If GR3D = 8 And Sizu = 11 Then
            Epaste(0).Enabled = True
        End If
    End Sub

    Public Sub GColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GColor.Click
        Dim Index As Short = GColor.GetIndex(eventSender)
        ' Color8 holds QBColor indexes 12, 13, 14, 11, 10, 9 and 8. Legend row i2 uses Color8(5 -
        ' i2), so the top row uses color 9 and the bottom row color 12.
        Dim Color8(7), i1 As Short, i2 As Short 'Color8は地図上パターン
        Color8(0) = 12 : Color8(1) = 13 : Color8(2) = 14
        For i1 = 3 To 6 : Color8(i1) = 14 - i1 : Next i1
        ' Only one GColor item stays checked, because all seven are cleared before the clicked one
        ' is checked.
        For i1 = 0 To 6 : GColor(i1).Checked = False : Next i1
        GColor(Index).Checked = True
        ' Choice 3 shows Frame7 and fills it with the current date and time.
        If Index = 3 Then
            Frame7.Visible = True : Text4(0).Text = VB6.Format(Now, "yyyy/mm/dd")
            Text4(1).Text = VB6.Format(Now, "hh:mm:ss")
        Else
            Frame7.Visible = False
        End If
        Call フレーム()
        ' RaiPR(0) is called only when MCont is 0.
        If MCont = 0 Then RaiPR(0)
        If Index = 1 Then
            Picture2_0.Visible = True : Picture2_1.Visible = True
        ElseIf Index = 0 Then
            Picture2_1.Visible = False : Picture2_0.Visible = True
        Else
            Picture2_1.Visible = False : Picture2_0.Visible = False
        End If
        ' Choices 4, 5 and 6 each draw a 120x90 legend at the bottom right: a title at y = 0, then
        ' six rows 12 pixels apart, each with a colored square at x = 2 and text at x = 15.
        If Index = 4 Then
            Picture3.Top = Me.ClientRectangle.Height - 90 : Picture3.Left = Me.ClientRectangle.Width - 120
            Picture3.Width = 120 : Picture3.Height = 90
            Dim xxs As Short, yys As Short, RGB1 As Color
            xxs = 3 : yys = 0 : RGB1 = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
            Picture3.Image = Nothing : Pic3_BW(15)
            Call TextOut_H(Picture3, xxs, yys, "雷電流強度(絶対値)", RGB1)
            For i2 = 0 To 5
                xxs = 2 : yys = i2 * 12 + 12
                RGB1 = System.Drawing.ColorTranslator.FromOle(QBColor(Color8(5 - i2)))
                Call TextOut_H(Picture3, xxs, yys, "■", RGB1)
                RGB1 = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) : xxs = 15 : yys = i2 * 12 + 12
                ' Space pads the first three rows, for example three spaces before "1" to give " 1
                ' ～  10kA". Row 3 reads 31 to 50 kA because it uses (2 + i2) * 10.
                If i2 < 3 Then Call TextOut_H(Picture3, xxs, yys, Space(4 - Len(CStr(i2 * 10 + 1))) & CStr(i2 * 10 + 1) & " ～  " & CStr(((1 + i2) * 10)) & "kA", RGB1)
                If i2 = 3 Then Call TextOut_H(Picture3, xxs, yys, "  31 ～  " & CStr(((2 + i2) * 10)) & "kA", RGB1)
                If i2 = 4 Then Call TextOut_H(Picture3, xxs, yys, "  51 ～ 100kA", RGB1)
                If i2 = 5 Then Call TextOut_H(Picture3, xxs, yys, " 101kA以上", RGB1)
            Next i2
            Picture3.Visible = True
        ElseIf Index = 5 Then
            Picture3.Top = Me.ClientRectangle.Height - 90 : Picture3.Left = Me.ClientRectangle.Width - 120
            Picture3.Width = 120 : Picture3.Height = 90
            Dim xxs As Short, yys As Short, RGB1 As Color
            xxs = 3 : yys = 0 : RGB1 = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
            Picture3.Image = Nothing : Pic3_BW(15)
            Call TextOut_H(Picture3, xxs, yys, "雷電量(絶対値)", RGB1)
            For i2 = 0 To 5
                xxs = 2 : yys = i2 * 12 + 12
                RGB1 = System.Drawing.ColorTranslator.FromOle(QBColor(Color8(5 - i2)))
                Call TextOut_H(Picture3, xxs, yys, "■", RGB1)
                RGB1 = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) : xxs = 15 : yys = i2 * 12 + 12
                If i2 < 3 Then
                    ' The rows read 0 to 100, 100 to 200 and 200 to 300 mC. Row 3 then jumps to
                    ' 300 to 500 mC.
                    Call TextOut_H(Picture3, xxs, yys, Space(3 - Len(CStr(i2 * 100))) & VB6.Format(i2 * 100, "##0") & " ～  " & VB6.Format((i2 + 1) * 100, "##0") & "mC", RGB1)
                End If
                If i2 = 3 Then Call TextOut_H(Picture3, xxs, yys, Format(i2 * 100, "##0") & " ～  " & VB6.Format((i2 + 2) * 100, "##0") & "mC", RGB1)
                If i2 = 4 Then Call TextOut_H(Picture3, xxs, yys, "500 ～1,000mC", RGB1)
                If i2 = 5 Then Call TextOut_H(Picture3, xxs, yys, "  1,000 > mQ", RGB1)
            Next i2
            Picture3.Visible = True
        ElseIf Index = 6 Then
            Picture3.Top = Me.ClientRectangle.Height - 90 : Picture3.Left = Me.ClientRectangle.Width - 120
            Picture3.Width = 120 : Picture3.Height = 90
            Dim xxs As Short, yys As Short, RGB1 As Color
            xxs = 3 : yys = 0 : RGB1 = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
            Picture3.Image = Nothing : Pic3_BW(15)
            Call TextOut_H(Picture3, xxs, yys, "0-Pμs＋P-0μs", RGB1)
            For i2 = 0 To 5
                xxs = 2 : yys = i2 * 12 + 12
                RGB1 = System.Drawing.ColorTranslator.FromOle(QBColor(Color8(5 - i2)))
                Call TextOut_H(Picture3, xxs, yys, "■", RGB1)
                RGB1 = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) : xxs = 15 : yys = i2 * 12 + 12
                If i2 < 5 Then
                    ' Rows 0 to 4 show 10 μs bands from 0 to 50, and the last row shows " 50 >μs".
                    Call TextOut_H(Picture3, xxs, yys, VB6.Format(i2 * 10, "#0") & " ～  " & Format((i2 + 1) * 10, "00") & "μs", RGB1)
                Else
                    Call TextOut_H(Picture3, xxs, yys, " 50 >μs", RGB1)
                End If
            Next i2
            Picture3.Visible = True
        Else
            Picture3.Visible = False
        End If
        ' ScEnd is reset to 0 before the redraw.
        ScEnd = 0 : Call JyusouHyouji()
    End Sub
End Class
