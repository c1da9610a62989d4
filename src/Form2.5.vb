' Event handlers for the map form that switch overlays and panels on and off, then call フレーム()
' after changing which frames are shown. The handlers share the form's map state: MapSiz gates the
' earth drawing and its frame, and Check1 picks whether the base bitmap comes from Panel1 (住宅地図)
' or Picture1 (フリー図). The copy handler stacks the base map, overlay, drawing and legend into
' Picture4 before putting it on the clipboard. The paste handler rewrites the base bitmap pixel by
' pixel in place.
Option Strict Off
Option Explicit On

Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows Frame9 in place of Frame8 and sets its height from the active mode: 355 for the 本柱/支線柱
    ''' modes when WCP_SNoN is 0 or more, 207 for Fuka/Hih, otherwise 47.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Frame9.Visible = True
        Frame8.Visible = False
        If (本柱ToolStripMenuItem.Checked = True Or 支線柱ToolStripMenuItem.Checked = True) And WCP_SNoN >= 0 Then
            Frame9.Height = 355
        ElseIf Fuka.Checked = True Or Hih.Checked = True And HiWN > -1 Then
            Frame9.Height = 207
        Else
            Frame9.Height = 47
        End If
        Call フレーム()
    End Sub

    Public Sub DJyusyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DJyusyo.Click
        Form6.Show()
    End Sub
    ''' <summary>
    ''' Toggles the earthing overlay: unchecking clears Picture1's drawing and redraws through
    ''' JyusouHyouji, while checking loads the data and draws it only at larger map sizes.
    ''' </summary>
    Public Sub Earth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Earth.Click
        If Earth.Checked = True Then '接地抵抗が指定｡
            Picture1.Image = Nothing
            Earth.Checked = False
            Call JyusouHyouji()
            Frame11.Visible = False
            Call フレーム()
        Else
            Earth.Checked = True
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The error trap covers only EarthLood; a failure there jumps to ErrHand, which
            ' unchecks Earth so the menu does not stay checked without data.
            On Error GoTo ErrHand
            Call EarthLood()
            Err.Clear()
            ' The trap is cleared here, so errors in EarthPR are not reported as missing earth
            ' data.
            On Error GoTo 0
            ' EarthPR draws only when MapSiz exceeds 4, and the 共同接地管理円 frame additionally needs
            ' MapSiz of 7 or more plus HiLo checked.
            If Earth.Checked = True And MapSiz > 4 Then
                Call EarthPR()
                Picture1.Refresh()
            End If
            Cursor = System.Windows.Forms.Cursors.Default
            If 共同接地管理円.Checked = True And MapSiz >= 7 And HiLo.Checked = True Then
                Frame11.Visible = True
                Call フレーム()
            End If
        End If
        ' Exit Sub keeps the normal path from falling through into ErrHand.
        Exit Sub
ErrHand:
        Cursor = System.Windows.Forms.Cursors.Default
        Dim Resp As Short = MsgBox("接地データが見つかりません。" & vbCr & "設定で配電線データのパスを確認してください。", MsgBoxStyle.OkOnly, "ファイルの確認")
        Earth.Checked = False
        ' Closes VB file number 56 so it is not left open after the failed load.
        FileClose(56)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Builds the clipboard image in Picture4, sized MapSizX by MapSizY and layered bottom to top:
    ''' base map, optional overlay background, Picture1's drawing, then the legend; the 凡例なし item
    ''' shares this handler and skips the legend.
    ''' </summary>
    Public Sub ECopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ECopy.Click, 凡例なしToolStripMenuItem.Click
        Picture4.Image = Nothing
        Picture4.Height = MapSizY
        Picture4.Width = MapSizX
        Dim ri As System.Drawing.Graphics = AutoGraphics(Picture4)
        If Check1.Checked = False Then '住宅地図
            ri.DrawImage(Panel1.BackgroundImage, New System.Drawing.Rectangle(New System.Drawing.Point(0, 0), Panel1.Size))
        Else  'フリー図
            ri.DrawImage(Picture1.BackgroundImage, New System.Drawing.Rectangle(New System.Drawing.Point(0, 0), Panel1.Size))
        End If

        ' Picture1's background is drawn again over the base when any overlay source is active
        ' (drawn map, 地番, TMap_Cx, Haza_Cx, or 地番Shape with MapSiz above 8) and the image exists.
        If (DroMap.Checked = True Or 地番図取り込みToolStripMenuItem.Checked = True Or TMap_Cx > 0 Or Haza_Cx > 0 Or (地番Shape読込ToolStripMenuItem.Checked = True And MapSiz > 8)) And Not IsNothing(Picture1.BackgroundImage) Then
            ri.DrawImage(Picture1.BackgroundImage, New System.Drawing.Rectangle(New System.Drawing.Point(0, 0), Panel1.Size))
        End If

        ' The drawing is stretched to Picture4's full size, whereas the backgrounds use Panel1's
        ' size.
        ri.DrawImage(Picture1.Image, New System.Drawing.Rectangle(New System.Drawing.Point(0, 0), Picture4.Size))

        If eventSender Is 凡例なしToolStripMenuItem Then
            ' 凡例なし (画像コピー's sub-item) leaves the legend out.
        ElseIf Picture3.Visible = True Then
            If Picture3.Image IsNot Nothing Then
                ' Legends are placed at the bottom-right corner, with Picture3 lifted 10 pixels
                ' more: an 800x600 target with a 200x100 legend puts it at (600, 490).
                ri.DrawImage(Picture3.Image, New System.Drawing.Rectangle(New System.Drawing.Point(Picture4.ClientRectangle.Width - Picture3.ClientRectangle.Width, Picture4.ClientRectangle.Height - Picture3.ClientRectangle.Height - 10), Picture3.Size))
            ElseIf Picture3.BackgroundImage IsNot Nothing Then
                ri.DrawImage(Picture3.BackgroundImage, New System.Drawing.Rectangle(New System.Drawing.Point(Picture4.ClientRectangle.Width - Picture3.ClientRectangle.Width, Picture4.ClientRectangle.Height - Picture3.ClientRectangle.Height - 10), Picture3.Size))
            End If
        ElseIf Picture2_0.Visible = True And Picture2_1.Visible = False Then
            ri.DrawImage(Picture2_0.Image, New System.Drawing.Rectangle(New System.Drawing.Point(Picture4.ClientRectangle.Width - Picture2_0.ClientRectangle.Width, Picture4.ClientRectangle.Height - Picture2_0.ClientRectangle.Height), Picture2_0.Size))
        ElseIf Picture2_1.Visible = True Then
            ri.DrawImage(Picture2_1.Image, New System.Drawing.Rectangle(New System.Drawing.Point(Picture4.ClientRectangle.Width - Picture2_1.ClientRectangle.Width, Picture4.ClientRectangle.Height - Picture2_1.ClientRectangle.Height), Picture2_1.Size))
        End If

        Call LabelPrint()
        My.Computer.Clipboard.Clear()
        ' The clipboard gets Picture4.Image after LabelPrint has run; Picture4.Image is then
        ' cleared and the Graphics disposed.
        My.Computer.Clipboard.SetImage(Picture4.Image)
        Picture4.Image = Nothing
        ri.Dispose()
    End Sub
    ''' <summary>
    ''' Toggles the number-entry panel Frame3, redrawing through JyusouHyouji only on uncheck;
    ''' either way HeimenXY is unchecked and Frame10 hidden.
    ''' </summary>
    Public Sub ENo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ENo.Click
        If ENo.Checked = False Then
            ENo.Checked = True
        Else
            ENo.Checked = False
            Call JyusouHyouji()
        End If
        Frame3.Visible = ENo.Checked
        HeimenXY.Checked = False
        Frame10.Visible = False
        If Frame3.Visible = True Then Text1(0).Focus()
        Call フレーム()
    End Sub

    Public Sub Epaste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Epaste.Click
        ' Only element 0 of the Epaste control array does anything.
        Dim Index As Short = Epaste.GetIndex(eventSender)
        If Index = 0 Then
            Dim ColX As System.Drawing.Color
            ' Both branches run the same scan and edit the bitmap in place; they differ only in
            ' whether Panel1's or Picture1's background is changed.
            If Check1.Checked = False Then '住宅地図
                Dim bmpLine As System.Drawing.Bitmap = Panel1.BackgroundImage
                Dim W_Color As System.Drawing.Color = Color.FromArgb(255, 230, 190)
                Dim IRO2 As System.Drawing.Color = Color.FromArgb(100, 100, 100)
                '色の定義
                Dim i As Short
                Dim J As Short
                Dim PC As System.Drawing.Color = Color.FromArgb(255, 255, 255)
                Dim PC2 As System.Drawing.Color = Color.FromArgb(255, 255, 255)
                ' Scans column by column and stops 4 pixels short of the right and bottom edges,
                ' which stay untouched; PC2 holds the original colour of the previously read pixel
                ' and carries over from one column to the next.
                For i = 0 To Picture1.Width - 5
                    For J = 0 To Picture1.Height - 5
                        ColX = bmpLine.GetPixel(i, J)
                        If ColX = W_Color And PC2 = W_Color Then '重複している太さは太くする。
                            bmpLine.SetPixel(i, J, PC)
                        ElseIf (ColX <> W_Color And PC2 = W_Color) Or (ColX = W_Color And PC2 <> W_Color) Then
                            bmpLine.SetPixel(i, J, IRO2)
                        ElseIf ColX <> IRO2 Then
                            bmpLine.SetPixel(i, J, PC)
                        End If
                        PC2 = ColX
                    Next
                Next
            Else 'フリーの場合
                Dim bmpLine As System.Drawing.Bitmap = Picture1.BackgroundImage
                Dim W_Color As System.Drawing.Color = Color.FromArgb(255, 230, 190)
                Dim IRO2 As System.Drawing.Color = Color.FromArgb(100, 100, 100)
                Dim i As Short
                Dim J As Short
                Dim PC As System.Drawing.Color = Color.FromArgb(255, 255, 255)
                Dim PC2 As System.Drawing.Color = Color.FromArgb(255, 255, 255)

                For i = 0 To Picture1.Width - 5
                    For J = 0 To Picture1.Height - 5
                        ColX = bmpLine.GetPixel(i, J)
                        If ColX = W_Color And PC2 = W_Color Then '重複している太さは太くする。
                            bmpLine.SetPixel(i, J, PC)
                        ElseIf (ColX <> W_Color And PC2 = W_Color) Or (ColX = W_Color And PC2 <> W_Color) Then
                            bmpLine.SetPixel(i, J, IRO2)
                        ElseIf ColX <> IRO2 Then
                            bmpLine.SetPixel(i, J, PC)
                        End If
                        PC2 = ColX
                    Next
                Next
            End If
            Picture1.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' Acts once per enabling: the timer switches itself off, then starts Explorer with ExTimer.Tag
    ''' appended as its argument.
    ''' </summary>
    Private Sub ExTimer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExTimer.Tick
        Dim Ret As Integer
        ExTimer.Enabled = False
        Ret = Shell("C:\WINDOWS\explorer.exe " & ExTimer.Tag, AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Checked again on each click of Fil: the two BzPR layer items are enabled only when MapHttp
    ''' holds a value.
    ''' </summary>
    Public Sub Fil_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Fil.Click
        If MapHttp = "" Then
            BzPR(0).Enabled = False
            BzPR(1).Enabled = False
        Else
            BzPR(0).Enabled = True 'レイヤー管理
            BzPR(1).Enabled = True 'レイヤー管理
        End If
    End Sub
End Class
