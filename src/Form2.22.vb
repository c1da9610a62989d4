' Keeps a list of georeferenced lot-map records (KozDT, with count KozN) in sync with a shared
' record file, draws their outlines over the map, and places a loaded image onto map coordinates.
' Deleting a record writes a delete command to a batch file, reloads the record file if another
' instance changed its length, removes the entry and rewrites the whole file. The outline display
' turns stored corners, kept with fixed offsets of 142 and 42 subtracted, into pixels using the
' current view centre and scale. 座標計算 fits the image from two clicked pixels and two known points,
' fills Jx/Jy, and Button29 then saves those corners into the image file and the record.
Option Strict Off
Option Explicit On
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Math
Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The record being deleted is the index held in 地番図読み込みToolStripMenuItem.Tag, the same index
    ''' Button29 uses.
    ''' </summary>
    Private Sub 地番図削除ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 地番図削除ToolStripMenuItem.Click
        Dim KozW As Short
        KozW = MsgBox(KozDT(地番図読み込みToolStripMenuItem.Tag).URL & "地番図を削除しますか？", MsgBoxStyle.YesNo, "地番図削除の確認")
        If KozW = vbYes Then
            ' This only writes a del line into the batch file; nothing in this method runs it.
            FileOpen(49, "\\fileserver.example\share\llsmap\BMap\File_del.bat", OpenMode.Output)
            Print(49, "del """ & "\\10.127.252.69\map\ThibanDT\" & KozDT(地番図読み込みToolStripMenuItem.Tag).URL & """" & vbCrLf)
            FileClose(49)
            ' Each record takes 128 bytes, so file length \ 128 is the record count; reloading
            ' first keeps the later rewrite from dropping records that another instance added.
            If KozN <> FileLen("\\fileserver.example\share\llsmap\360\Koz.dat") \ 128 Then
                '２ケ所生成時に他方で地番図新規登録されていた場合に　ざっくり対応
                FileOpen(56, "\\fileserver.example\share\llsmap\360\Koz.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                KozN = FileLen("\\fileserver.example\share\llsmap\360\Koz.dat") \ 128
                If KozN > 0 Then
                    ReDim KozDT(0 To KozN - 1)
                    FileGet(56, KozDT)
                End If
                FileClose(56)
            End If
            ' Removing the last entry only shrinks the count; otherwise later entries move down
            ' one place, e.g. KozN=5, Tag=2 gives KozDT(2)=KozDT(3), KozDT(3)=KozDT(4), KozN=4.
            If 地番図読み込みToolStripMenuItem.Tag = KozN - 1 Then
                KozN = KozN - 1
            Else
                For I = 地番図読み込みToolStripMenuItem.Tag To KozN - 2
                    KozDT(I) = KozDT(I + 1)
                Next
                KozN = KozN - 1
            End If
            ReDim Preserve KozDT(0 To KozN - 1)
            ' The file is deleted before rewriting because a Binary-mode write does not truncate,
            ' so the old last record would otherwise stay at the end.
            Kill("\\fileserver.example\share\llsmap\360\Koz.dat")
            FileOpen(56, "\\fileserver.example\share\llsmap\360\Koz.dat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
            FilePut(56, KozDT)
            FileClose(56)
            用地図位置表示()
        End If
    End Sub
    ''' <summary>
    ''' Draws a translucent outline for each record that overlaps the current view, then draws the
    ''' lot shapes.
    ''' </summary>
    Public Sub 用地図位置表示()
        Dim x1 As Short
        Dim x2 As Short
        Dim y1 As Short
        Dim Y2 As Short
        Dim I As Short
        Dim wGr As Graphics
        ' When the frame is hidden or the box is unchecked, the method returns before 地番Shape表示 is
        ' called.
        If Frame16.Visible = False Or CheckBox3.Checked = False Then Exit Sub
        wGr = AutoGraphics2(Picture1)
        ' View bounds are the centre plus or minus half the picture size times the per-pixel
        ' scale, e.g. MapSizX=1000, Xpc=0.5 gives xMa=XE+250.
        xMa = XE + MapSizX / 2 * Xpc
        XMi = XE - MapSizX / 2 * Xpc
        yMa = YN + MapSizY / 2 * Ypc
        YMi = YN - MapSizY / 2 * Ypc
        If CheckBox3.Checked And KozN > 0 Then
            For I = 0 To KozN - 1
                ' The 142 and 42 offsets are added back before comparing; a record passes when, in
                ' each axis, at least one of its two corners lies inside each edge of the view.
                If (xMa > KozDT(I).X0 + 142 Or xMa > KozDT(I).X1 + 142) And (XMi < KozDT(I).X0 + 142 Or XMi < KozDT(I).X1 + 142) And (yMa > KozDT(I).Y0 + 42 Or yMa > KozDT(I).Y1 + 42) And (YMi < KozDT(I).Y0 + 42 Or YMi < KozDT(I).Y1 + 42) Then
                    ' Records without ".pnd3" in their URL are drawn as an axis-aligned box
                    ' starting at corner (X1, Y0), sized X0-X1 by Y0-Y1 in pixels; the y axis is
                    ' flipped because screen y grows downward.
                    If InStrRev(KozDT(I).URL, ".pnd3") = 0 Then
                        x1 = (KozDT(I).X1 + 142.0 - XMi) / Xpc
                        y1 = (yMa - KozDT(I).Y0 - 42) / Ypc
                        x2 = (KozDT(I).X0 - KozDT(I).X1) / Xpc
                        Y2 = (KozDT(I).Y0 - KozDT(I).Y1) / Ypc
                        Tskc(wGr, x1, y1, x2, Y2, Color.FromArgb(40, Button24.BackColor))
                    Else
                        ' Other records become a parallelogram through stored points (X0,Y0),
                        ' (X,Y) and (X1,Y1); the fourth vertex is W(0)+(W(2)-W(1)).
                        Dim W(3) As Point
                        x1 = (KozDT(I).X0 + 142.0 - XMi) / Xpc
                        y1 = (yMa - KozDT(I).Y0 - 42) / Ypc
                        x2 = (KozDT(I).X + 142.0 - XMi) / Xpc
                        Y2 = (yMa - KozDT(I).Y - 42) / Ypc
                        Dim xs1 As Short = (KozDT(I).X1 + 142.0 - XMi) / Xpc
                        Dim ys1 As Short = (yMa - KozDT(I).Y1 - 42) / Ypc
                        W(0).X = x1 : W(0).Y = y1
                        W(1).X = x2 : W(1).Y = Y2
                        W(2).X = xs1 : W(2).Y = ys1
                        W(3).X = x1 + (xs1 - x2) : W(3).Y = y1 + (ys1 - Y2)
                        Polygon(wGr, 1, Color.FromArgb(40, Button24.BackColor), W, True)
                    End If
                End If
            Next
            Picture1.Refresh()
        End If
        wGr.Dispose()
        地番Shape表示()
    End Sub
    Private Sub Frame16_DoubleClick(sender As Object, e As EventArgs) Handles Frame16.DoubleClick
        ' Button29 is only shown when characters 3–4 of the program path are "\A" or the path
        ' contains "Debug", and CommandL is empty.
        Frame16.Height = 192
        If (StrConv(Mid(My.Application.Info.DirectoryPath, 3, 2), vbUpperCase) = "\A" Or InStr(My.Application.Info.DirectoryPath, "Debug") > 0) And CommandL = "" Then Button29.Visible = True
    End Sub
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim W As Single
        Dim Cop As New OpenFileDialog()
        Jx(2) = 0
        Cop.Title = "苫小牧地番画像読み込み"
        'フィルタを設定する
        Cop.Filter = "画像ファイル|*.jpg;*.png;*.gif;*.bmp;*.tif|すべてのファイル|*.*"
        TextBox19.Text = ""
        If Cop.ShowDialog() = DialogResult.OK Then
            TextBox19.Text = Cop.FileName
        End If
        If TextBox19.Text <> "" Then
            Dim myImage As Image = New Bitmap(Cop.FileName)
            P9_FN = Cop.FileName
            Dim myBitmapWidth As Integer = myImage.Width
            Dim myBitmapHeight As Integer = myImage.Height

            ' Scales the preview so the width becomes 2000 pixels for landscape images, or the
            ' height becomes 1000 otherwise; e.g. 4000x3000 gives W=2 and a 2000x1500 box.
            If myBitmapWidth > myBitmapHeight Then
                W = myBitmapWidth / 2000
            Else
                W = myBitmapHeight / 1000
            End If
            Picture9.Width = myBitmapWidth / W
            Picture9.Height = myBitmapHeight / W
            myImage.Dispose()
            Picture9.SizeMode = PictureBoxSizeMode.StretchImage
            ' The bitmap used to read the size is already disposed; the previous displayed image
            ' is disposed only after the new one is set.
            Dim oldImage As Image = Picture9.Image
            Picture9.Image = New Bitmap(Cop.FileName)
            If oldImage IsNot Nothing Then oldImage.Dispose()
            If Pi9_V.Checked Then Picture9.Refresh()
            KozW_No(0) = -1
            CheckBox3.Checked = False
            Pi9_V.Checked = True
        End If
    End Sub
    Private Sub Pi9_V_CheckedChanged(sender As Object, e As EventArgs) Handles Pi9_V.CheckedChanged
        Picture9.Visible = Pi9_V.Checked
    End Sub
    Private Sub Picture1_Click(sender As Object, e As EventArgs) Handles Picture1.Click
    End Sub
    Private Sub Frame16_Enter(sender As Object, e As EventArgs) Handles Frame16.Enter

    End Sub
    Private Sub 江別市ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 江別市ToolStripMenuItem.Click
        Google.UrlOpen("file://10.127.252.69/map/江別市/")
    End Sub
    Private Sub EMAFF農地ナビToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EMAFF農地ナビToolStripMenuItem.Click
        Google.UrlOpen("https://map.maff.go.jp/FarmInformation/Index")
    End Sub
    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        Dim W(0 To 4) As Double
        ' The five Doubles take 40 bytes, so the 1-based position FileLen-39 writes them over the
        ' file's last 40 bytes; TextBox11 is the same box 座標計算 reads as its zone number.
        W(0) = Val(TextBox9.Text) + Val(TBy.Text) : W(1) = Val(TextBox10.Text) + Val(TBx.Text) : W(2) = TextBox11.Text
        W(3) = Val(TextBox12.Text) + Val(TBy.Text) : W(4) = Val(TextBox13.Text) + Val(TBx.Text)
        FileOpen(56, "\\10.127.252.69\map\ThibanDT\" & KozDT(地番図読み込みToolStripMenuItem.Tag).URL, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
        FilePut(56, W, FileLen("\\10.127.252.69\map\ThibanDT\" & KozDT(地番図読み込みToolStripMenuItem.Tag).URL) - 39)
        FileClose(56)
        ' Corners from 座標計算 are stored with 142 and 42 subtracted, the form 用地図位置表示 adds them back
        ' to; the file keeps its length, so it is overwritten without deleting.
        KozDT(地番図読み込みToolStripMenuItem.Tag).X0 = Jx(0) - 142 : KozDT(地番図読み込みToolStripMenuItem.Tag).X1 = Jx(1) - 142 : KozDT(地番図読み込みToolStripMenuItem.Tag).Y0 = Jy(0) - 42 : KozDT(地番図読み込みToolStripMenuItem.Tag).Y1 = Jy(1) - 42
        KozDT(地番図読み込みToolStripMenuItem.Tag).X = Jx(2) - 142 : KozDT(地番図読み込みToolStripMenuItem.Tag).Y = Jy(2) - 42
        FileOpen(56, "\\fileserver.example\share\llsmap\360\Koz.dat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
        FilePut(56, KozDT)
        FileClose(56)
    End Sub
    Private Sub Picture9_MouseUp(sender As Object, e As MouseEventArgs) Handles Picture9.MouseUp
        Dim K2 As Short
        Dim K4 As Short
        K2 = e.Button \ &H100000
        ' Modifier keys divided by &H10000 give 2 only for Control alone (Shift gives 1, Alt 4,
        ' Control+Shift 3).
        K4 = (ModifierKeys \ &H10000)
        If K4 = 2 Then
            P9xy(2) = e.X
            P9xy(3) = e.Y
            ' The refresh clears the previous line before the new one is drawn from the start
            ' point P9xy(0..1) to this end point.
            Picture9.Refresh()
            Dim wgr As Graphics
            wgr = Picture9.CreateGraphics
            Dim p As New Pen(Color.Orange, 2)
            wgr.DrawLine(p, P9xy(0), P9xy(1), P9xy(2), P9xy(3))
            Pi9_V.Checked = False
            CheckBox7.Checked = True
            p.Dispose()
            wgr.Dispose()
        End If
    End Sub
    Private Sub _HiKai_0_Click(sender As Object, e As EventArgs) Handles _HiKai_0.Click

    End Sub
    ''' <summary>
    ''' Zone k comes from TextBox11 and defaults to 12; the two known points P9_EN are converted to
    ''' plane coordinates in W(0..3).
    ''' </summary>
    Private Sub 座標計算()
        Dim k As Short
        Dim J As Short
        Dim W(0 To 4) As Double
        Dim X As Double
        Dim y As Double
        Dim a(0 To 1) As Single
        Dim r(0 To 2) As Single
        Dim Z(0 To 3) As 複素数.Complex
        Dim W5(0 To 2) As 複素数.Complex
        Dim W6(0 To 1) As 複素数.Complex
        k = Val(TextBox11.Text)
        If k = 0 Then k = 12
        X = P9_EN(0).R : y = P9_EN(0).I
        W(0) = 平面直角座標変換.X座標(k, X, y, 1) : W(1) = 平面直角座標変換.Y座標(k, X, y, 1)
        X = P9_EN(1).R : y = P9_EN(1).I
        W(2) = 平面直角座標変換.X座標(k, X, y, 1) : W(3) = 平面直角座標変換.Y座標(k, X, y, 1)
        W6(0).R = W(0) - W(2)
        W6(0).I = W(1) - W(3)
        ' The pixel difference is put in with the negated y difference as the real part and the x
        ' difference as the imaginary part, matching the layout of the plane pair above.
        W6(1).I = P9xy(0) - P9xy(2)
        W6(1).R = -(P9xy(1) - P9xy(3))
        ' r(0)/r(1) is the map length per pixel, and a(0)-a(1) is used below as the rotation
        ' angle.
        r(0) = ((W(0) - W(2)) ^ 2 + (W(1) - W(3)) ^ 2) ^ 0.5
        r(1) = ((P9xy(0) - P9xy(2)) ^ 2 + (P9xy(1) - P9xy(3)) ^ 2) ^ 0.5
        a(0) = 複素数.iRag(W6(0))
        a(1) = 複素数.iRag(W6(1))
        Z(0).R = P9xy(0)
        Z(0).I = P9xy(1)
        ' Image corners top-right, bottom-left and top-left, each taken relative to the first
        ' clicked pixel.
        W5(0).R = Picture9.Width
        W5(0).I = 0
        W5(1).R = 0
        W5(1).I = Picture9.Height
        W5(2).R = 0
        W5(2).I = 0
        W5(0) = 複素数.iSub(W5(0), Z(0))
        W5(1) = 複素数.iSub(W5(1), Z(0))
        W5(2) = 複素数.iSub(W5(2), Z(0))
        Debug.Print(W5(0).R & vbTab & W5(0).I & vbCrLf & W5(2).R & vbTab & W5(2).I & vbCrLf & W5(1).R & vbTab & W5(1).I & vbCrLf)
        Z(1).R = Cos(a(0) - a(1))
        Z(1).I = Sin(a(0) - a(1))
        W5(0) = 複素数.iPro(W5(0), Z(1))
        W5(1) = 複素数.iPro(W5(1), Z(1))
        W5(2) = 複素数.iPro(W5(2), Z(1))
        Debug.Print(W5(0).R & vbTab & W5(0).I & vbCrLf & W5(2).R & vbTab & W5(2).I & vbCrLf & W5(1).R & vbTab & W5(1).I & vbCrLf)
        Z(2).R = r(0) / r(1)
        Z(2).I = 0
        W5(0) = 複素数.iPro(W5(0), Z(2))
        W5(1) = 複素数.iPro(W5(1), Z(2))
        W5(2) = 複素数.iPro(W5(2), Z(2))

        Debug.Print(W5(0).R & vbTab & W5(0).I & vbCrLf & W5(2).R & vbTab & W5(2).I & vbCrLf & W5(1).R & vbTab & W5(1).I & vbCrLf)
        ' The first known point is put in with its parts swapped, and the result is converted back
        ' with the imaginary part as the first argument.
        Z(3).R = W(1)
        Z(3).I = W(0)
        W5(0) = 複素数.iSub2(Z(3), W5(0))
        W5(1) = 複素数.iSub2(Z(3), W5(1))
        W5(2) = 複素数.iSub2(Z(3), W5(2))
        Debug.Print(W5(0).R & vbTab & W5(0).I & vbCrLf & W5(2).R & vbTab & W5(2).I & vbCrLf & W5(1).R & vbTab & W5(1).I & vbCrLf)
        ' Jx/Jy(0) is the top-right corner, (1) bottom-left and (2) top-left, the order the
        ' ".pnd3" outline reads as X0, X1 and X.
        For J = 0 To 2
            X = 平面直角座標変換.λ(k, W5(J).I, W5(J).R, 1)
            y = 平面直角座標変換.φ(k, W5(J).I, W5(J).R, 1)
            Jx(J) = X : Jy(J) = y : JDx(J) = Jx(J) : JDy(J) = Jy(J)
        Next
        Debug.Print(Jx(0) & vbTab & Jy(0) & vbCrLf & Jx(2) & vbTab & Jy(2) & vbCrLf & Jx(1) & vbTab & Jy(1))
        KozW_No(0) = -1
        用地図表示(Jx, Jy)
        Button22.Visible = True
    End Sub
    Private Sub 次期自動化システム座標登録説明ページToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 次期自動化システム座標登録説明ページToolStripMenuItem.Click
        Google.UrlOpen("https://portal.example/sites/DocLib2/Soft/電柱座標補正データ自動入力システム.htm#ze")
    End Sub
    Private Sub 電柱座標補正データ自動入力システム説明ページToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 電柱座標補正データ自動入力システム説明ページToolStripMenuItem.Click
        Google.UrlOpen("https://portal.example/sites/DocLib2/Soft/電柱座標補正データ自動入力システム.htm")
    End Sub
    Private Sub 配電総合システム用メッシュ地図作成システム説明ページToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 配電総合システム用メッシュ地図作成システム説明ページToolStripMenuItem.Click
        Google.UrlOpen("https://portal.example/sites/DocLib2/Soft/メッシュ更新.htm")
    End Sub
    Private Sub _Option1_0_CheckedChanged(sender As Object, e As EventArgs) Handles _Option1_0.CheckedChanged
    End Sub
    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click
        ' Turns metre offsets into degrees at 111.11 km per degree, divided by the per-pixel
        ' scale; e.g. DyIn=111.11, Ypc=1 gives BcDy=0.001. The x offset also divides by
        ' cos(latitude) and is negated.
        BcDy = Val(DyIn.Text) / (Ypc * 111.11) / 1000
        BcDx = Val(DxIn.Text) / (Xpc * 111.11 * Cos(MyN * 3.14159265358979 / 180)) / -1000
        Google.OpenStreetMap(Panel1, MxE, MyN, Sizu + 7)
        地番Shape表示()
    End Sub
    Private Sub マップ表示位置微調整ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles マップ表示位置微調整ToolStripMenuItem.Click
        ' Turning this on shows the adjustment frame; turning it off also resets the offsets and
        ' redraws the map, as Button31 does.
        If マップ表示位置微調整ToolStripMenuItem.Checked = False Then
            マップ表示位置微調整ToolStripMenuItem.Checked = True
            Frame18.Visible = True
            Picture4.Image = Nothing
            フレーム()
        Else
            マップ表示位置微調整ToolStripMenuItem.Checked = False
            Frame18.Visible = False
            フレーム()
            BcDx = 0 : BcDy = 0 : DxIn.Text = 0 : DyIn.Text = 0
            Google.OpenStreetMap(Panel1, MxE, MyN, Sizu + 7)
            地番Shape表示()
        End If
    End Sub
    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        BcDx = 0 : BcDy = 0 : DxIn.Text = 0 : DyIn.Text = 0
        Google.OpenStreetMap(Panel1, MxE, MyN, Sizu + 7)
        地番Shape表示()
    End Sub
    Private Sub 電柱たわみ量計測ソフトToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 電柱たわみ量計測ソフトToolStripMenuItem.Click
        Google.UrlOpen("https://portal.example/sites/DocLib2/Soft/電柱たわみ量計測.htm")
    End Sub
    Private Sub CheckBox7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox7.CheckedChanged
        ' Checking CheckBox7, as a Control-click line on Picture9 does, clears and locks
        ' CheckBox6.
        If CheckBox7.Checked Then
            CheckBox6.Enabled = False : CheckBox6.Checked = False
        Else
            CheckBox6.Enabled = True
        End If
    End Sub
End Class
