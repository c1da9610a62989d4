' Overlays scanned map sheets onto the map view in Picture1, placing each image by three
' world-coordinate corners converted to screen pixels through the view centre (XE, YN) and the
' units-per-pixel scales (Xpc, Ypc). 用地図表示 warps each image onto a parallelogram with GDI+
' DrawImage, while 用地図表示0 copies pixels one by one into a new bitmap that becomes Picture1's
' background. Both take a single image from Picture9, or, when CheckBox5 is checked, the KozWN
' sheets listed in KozW_No. Both also rewrite the shared view bounds on every pass. 用地図表示 also
' fills TextBox9–13 and CheckBox7, which Button21 and the later drawing steps read back.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text


Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

#Region "ユーザー関数"
    ''' <summary>
    ''' KozWN is the number of sheets drawn when CheckBox5 is checked; the loops then run from 0 to
    ''' KozWN - 1. The procedures declare their own local I, which hides this field.
    ''' </summary>
    Private I, KozWN As Short
    ''' <summary>
    ''' Each entry indexes KozDT; a negative entry makes 用地図表示 draw Picture9's image instead of
    ''' loading a sheet file.
    ''' </summary>
    Private KozW_No() As Short
    ''' <summary>
    ''' World-coordinate edges of the visible view, recomputed on every loop pass and read after the
    ''' loop to place the P9_EN markers.
    ''' </summary>
    Dim XMi, xMa, yMa, YMi As Double

    Private P9_EN() As 複素数.Complex
    ''' <summary>
    ''' Draws each selected sheet by mapping three corner points to screen pixels. Jx and Jy are
    ''' arrays, so the corners written here stay visible to the caller even though they are passed
    ''' ByVal.
    ''' </summary>
    Public Sub 用地図表示(ByVal Jx() As Double, ByVal Jy() As Double)
        Dim F25_Flg As Boolean

        Dim Map_Pixel(3) As Integer
        Dim MapXY0(1) As Single
        Dim WorldP(1) As Integer
        Dim KX_kd(2) As Short, KY_kd(2) As Short
        Dim I As Short, iMapATRbuf As Short, KozWNbuf As Short
        Dim KZФs(2), Kλs(2) As Double
        Dim X1, Y1 As Double
        Dim Bdf(4) As Double


        ' Nothing is drawn until Picture9 holds an image and is at least 100 pixels wide.
        If Picture9.Image Is Nothing Or Picture9.Width < 100 Then Exit Sub
        If CheckBox5.Checked Then
            KozWNbuf = KozWN - 1
        Else
            KozWNbuf = 0
        End If

        Dim fpicbuf As Image
        Dim fLen As Integer

        With Picture1
            Dim PicGraph As Graphics = AutoGraphics2(Picture1)

            Dim No_img_Color As Color = Color.FromArgb(50, 255, 0, 0) '薄い赤色 ROI枠色
            Dim no_Img_Bdr_Color As Color = Color.Orange                'ROIワク色
            ' Black source pixels are drawn in Button24's colour and white pixels become
            ' transparent, so only the map linework covers what is already in Picture1.
            Dim Map_ColorMap(1) As System.Drawing.Imaging.ColorMap
            Map_ColorMap(0) = New System.Drawing.Imaging.ColorMap
            Map_ColorMap(0).OldColor = Color.Black
            Map_ColorMap(0).NewColor = Button24.BackColor
            Map_ColorMap(1) = New System.Drawing.Imaging.ColorMap
            Map_ColorMap(1).OldColor = Color.White
            Map_ColorMap(1).NewColor = Color.Transparent

            Dim MyImageAttributes As New System.Drawing.Imaging.ImageAttributes()
            MyImageAttributes.SetRemapTable(Map_ColorMap)

            F25_Flg = False

            ' Corners and header values are read from each sheet file only when more than one
            ' sheet is drawn or the caller has no valid third corner yet.
            If Jx(2) <= 0 Or KozWNbuf > 0 Then
                F25_Flg = True
            End If

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            For iMapATRbuf = 0 To KozWNbuf
                ' A non-negative entry names a file in KozDT, loaded from the network share or
                ' from the local teiden folder depending on NASCx.
                If KozW_No(iMapATRbuf) >= 0 Then
                    If NASCx Then
                        fpicbuf = CreateImage("\\10.127.252.69\map\ThibanDT\" & KozDT(KozW_No(iMapATRbuf)).URL)
                    Else
                        fpicbuf = CreateImage(MyDir & "\teiden\ThibanDT\" & KozDT(KozW_No(iMapATRbuf)).URL)
                    End If

                    ' CheckBox7 records whether the current sheet is a .pnd3 file; the crop logic
                    ' and the marker drawing read it later.
                    If InStrRev(KozDT(KozW_No(iMapATRbuf)).URL, ".pnd3") > 0 Then
                        CheckBox7.Checked = True
                    Else
                        CheckBox7.Checked = False
                    End If

                    If F25_Flg = True Then
                        If NASCx Then
                            fLen = FileLen("\\10.127.252.69\map\ThibanDT\" & KozDT(KozW_No(iMapATRbuf)).URL)
                            FileOpen(56, "\\10.127.252.69\map\ThibanDT\" & KozDT(KozW_No(iMapATRbuf)).URL, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                        Else
                            fLen = FileLen(MyDir & "\teiden\ThibanDT\" & KozDT(KozW_No(iMapATRbuf)).URL)
                            FileOpen(56, MyDir & "\teiden\ThibanDT\" & KozDT(KozW_No(iMapATRbuf)).URL, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                        End If
                        ' The file's last 40 bytes are read as five Doubles (5 × 8 bytes). FileGet
                        ' positions are 1-based, hence fLen - 40 + 1.
                        FileGet(56, Bdf, fLen - 40 + 1)
                        FileClose(56)

                        ' Only non-.pnd3 files put these five values into TextBox9–13; .pnd3 files
                        ' clear the boxes.
                        If Not CheckBox7.Checked Then
                            TextBox9.Text = Bdf(0)
                            TextBox10.Text = Bdf(1)
                            TextBox11.Text = Bdf(2)
                            TextBox12.Text = Bdf(3)
                            TextBox13.Text = Bdf(4)
                        Else
                            TextBox9.Text = ""
                            TextBox10.Text = ""
                            TextBox11.Text = ""
                            TextBox12.Text = ""
                            TextBox13.Text = ""
                        End If

                        ' Corners 0, 1 and 2 come from KozDT's X0/Y0, X1/Y1 and X/Y, each shifted
                        ' by the fixed offsets 142 and 42.
                        Jx(0) = KozDT(KozW_No(iMapATRbuf)).X0 + 142.0F
                        Jx(1) = KozDT(KozW_No(iMapATRbuf)).X1 + 142.0F
                        Jy(0) = KozDT(KozW_No(iMapATRbuf)).Y0 + 42.0F
                        Jy(1) = KozDT(KozW_No(iMapATRbuf)).Y1 + 42.0F

                        Jx(2) = KozDT(KozW_No(iMapATRbuf)).X + 142.0F
                        Jy(2) = KozDT(KozW_No(iMapATRbuf)).Y + 42.0F

                    End If
                Else
                    fpicbuf = Picture9.Image

                    ' With no stored corners in JDx, the three corners are built from TextBox9–13
                    ' plus the TBx/TBy offsets. TextBox11 is passed to λ and φ as their first
                    ' argument. Corner 0 uses (TextBox10, TextBox9), corner 1 uses (TextBox13,
                    ' TextBox12) and corner 2 uses (TextBox10, TextBox12). Each pair goes through
                    ' λ/φ and then the 日本測地変換 functions.
                    If JDx(2) = 0 Then

                        Dim iy, ix As Double

                        ix = Val(TextBox10.Text) + Val(TBx.Text)
                        iy = Val(TextBox9.Text) + Val(TBy.Text)
                        X1 = 平面直角座標変換.λ(Val(TextBox11.Text), ix, iy, 1)
                        Y1 = 平面直角座標変換.φ(Val(TextBox11.Text), ix, iy, 1)
                        Jx(0) = 平面直角座標変換.日本測地変換X(Y1, X1)
                        Jy(0) = 平面直角座標変換.日本測地変換Y(Y1, X1)

                        ix = Val(TextBox13.Text) + Val(TBx.Text)
                        iy = Val(TextBox12.Text) + Val(TBy.Text)
                        X1 = 平面直角座標変換.λ(Val(TextBox11.Text), ix, iy, 1)
                        Y1 = 平面直角座標変換.φ(Val(TextBox11.Text), ix, iy, 1)
                        Jx(1) = 平面直角座標変換.日本測地変換X(Y1, X1)
                        Jy(1) = 平面直角座標変換.日本測地変換Y(Y1, X1)

                        ix = Val(TextBox10.Text) + Val(TBx.Text)
                        iy = Val(TextBox12.Text) + Val(TBy.Text)
                        X1 = 平面直角座標変換.λ(Val(TextBox11.Text), ix, iy, 1)
                        Y1 = 平面直角座標変換.φ(Val(TextBox11.Text), ix, iy, 1)
                        Jx(2) = 平面直角座標変換.日本測地変換X(Y1, X1)
                        Jy(2) = 平面直角座標変換.日本測地変換Y(Y1, X1)
                    Else
                        ' Otherwise the three stored corners in JDx/JDy are used unchanged.
                        For I = 0 To 2
                            Jx(I) = JDx(I)
                            Jy(I) = JDy(I)
                        Next
                    End If
                End If

                ' A failed load ends the loop, but the refresh and disposal below still run.
                If fpicbuf Is Nothing Then Exit For

                ' Example: with XE = 1000, MapSizX = 400 and Xpc = 0.25, the view spans x from 950
                ' to 1050. Y runs the same way about YN.
                xMa = XE + MapSizX / 2 * Xpc
                XMi = XE - MapSizX / 2 * Xpc
                yMa = YN + MapSizY / 2 * Ypc
                YMi = YN - MapSizY / 2 * Ypc


                ' The sheet is skipped when corners 0 and 1 both lie on or beyond the same view
                ' edge; corner 2 is not tested.
                If (xMa <= Jx(0) And xMa <= Jx(1)) Or (XMi >= Jx(0) And XMi >= Jx(1)) Or (yMa <= Jy(0) And yMa <= Jy(1)) Or (YMi >= Jy(0) And YMi >= Jy(1)) Then
                Else


                    Dim targetBmp As Bitmap = CType(fpicbuf, Bitmap)
                    For I = 0 To 2
                        ' Screen y grows downward, hence yMa - Jy. Example: Jx = 1000, XMi = 950
                        ' and Xpc = 0.25 give pixel x 200. Results must fit the Short range of
                        ' KX_kd/KY_kd, or the conversion overflows.
                        KX_kd(I) = CInt((Jx(I) - XMi) / Xpc)
                        KY_kd(I) = CInt((yMa - Jy(I)) / Ypc)
                    Next I


                    ' Only tall images (height over 1.4 × width) that are not .pnd3 get the
                    ' special source or destination adjustment.
                    If fpicbuf.Height / fpicbuf.Width > 1.4 And CheckBox7.Checked = False Then
                        If CheckBox4.Checked Then
                            ' Rectangle takes (x, y, width, height), so the crop starts at (372,
                            ' 597) and is 3933 × 3965 source pixels.
                            Map_Pixel(0) = 372
                            Map_Pixel(1) = CInt(4305 - Map_Pixel(0))
                            Map_Pixel(2) = 597
                            Map_Pixel(3) = CInt(4562 - Map_Pixel(2))

                        Else
                            ' Without the crop, the three destination corners are moved by fixed
                            ' fractions of the corner-0-to-corner-1 span and the whole image is
                            ' mapped onto them. Corner 1's y uses a different fraction from
                            ' corners 0 and 2.
                            MapXY0(0) = (Jx(0) - Jx(1))
                            MapXY0(1) = (Jy(0) - Jy(1))
                            KZФs(1) = Jx(1) - MapXY0(0) * 0.094282084
                            KZФs(0) = Jx(0) + MapXY0(0) * 0.094282084
                            KZФs(2) = Jx(2) - MapXY0(0) * 0.094282084

                            Kλs(0) = Jy(0) + MapXY0(1) * 0.150277358
                            Kλs(1) = Jy(1) - MapXY0(1) * 0.517902168
                            Kλs(2) = Jy(2) + MapXY0(1) * 0.150277358

                            Map_Pixel(0) = 0
                            Map_Pixel(1) = fpicbuf.Width - 1
                            Map_Pixel(2) = 0
                            Map_Pixel(3) = fpicbuf.Height - 1

                            For I = 0 To 2
                                KX_kd(I) = (KZФs(I) - XMi) / Xpc
                                KY_kd(I) = (yMa - Kλs(I)) / Ypc
                            Next
                        End If
                    Else
                        ' Every other image is drawn whole, from its full pixel extent.
                        Map_Pixel(0) = 0
                        Map_Pixel(1) = fpicbuf.Width - 1
                        Map_Pixel(2) = 0
                        Map_Pixel(3) = fpicbuf.Height - 1
                    End If

                    Dim ImageRectangle As New Rectangle(Map_Pixel(0), Map_Pixel(2), Map_Pixel(1), Map_Pixel(3))
                    ' DrawImage takes the destination's upper-left, upper-right and lower-left
                    ' points. Source top-left therefore lands on corner 2, top-right on corner 0,
                    ' and bottom-left on corner 1.
                    Dim Parallelogram2 As Point() = {
                                New Point(KX_kd(2), KY_kd(2)),
                                New Point(KX_kd(0), KY_kd(0)),
                                New Point(KX_kd(1), KY_kd(1))}


                    PicGraph.InterpolationMode = InterpolationMode.HighQualityBicubic
                    ' A failure in DrawImage shows the out-of-memory message, then resumes after
                    ' the call and moves on to the next sheet.
                    On Error GoTo ERRR1
                    PicGraph.DrawImage(targetBmp, Parallelogram2, ImageRectangle, GraphicsUnit.Pixel, MyImageAttributes)
                    On Error GoTo 0

                End If
                ' Only images this method loaded are disposed.
                If KozW_No(iMapATRbuf) >= 0 Then fpicbuf.Dispose()
            Next iMapATRbuf

            ' The two markers are drawn only after a .pnd3 sheet, and only when the first marker's
            ' x is non-zero.
            If CheckBox7.Checked And P9_EN(0).R <> 0 Then
                For I = 0 To 1
                    Pic1_Cir(PicGraph, (P9_EN(I).R - XMi) / Xpc, (yMa - P9_EN(I).I) / Ypc, 4, 4, QBColor(9)) '9：明るい青
                Next
            End If

            Picture1.Refresh()


            ' The Graphics and ImageAttributes are released after the final refresh.
            PicGraph.Dispose()
            MyImageAttributes.Dispose()
        End With
        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' Keeps normal flow from falling into the error handler.
        Exit Sub
ERRR1:
        MsgBox("メモリーが不足しています。")
        Resume Next

    End Sub

    ''' <summary>
    ''' Pixel-copy variant of 用地图表示: each source pixel is scaled into a fresh MapSizX × MapSizY
    ''' bitmap, which then replaces Picture1's background image. It uses only corners 0 and 1, as an
    ''' axis-aligned box.
    ''' </summary>
    Public Sub 用地図表示0(ByVal Jx() As Double, ByVal Jy() As Double)
        Dim Px, Py, Pw As Integer
        Dim Map_Pixel(3) As Integer
        Dim MapXY0(1) As Single
        Dim WorldP(1) As Integer
        Dim cX, cY, b0, b1 As Double
        Dim I, KozWNbuf As Short
        Dim KZФ(1) As Double, Kλ(1) As Double
        If Picture9.Image Is Nothing Or Picture9.Width < 100 Then Exit Sub
        Dim baseBmp As New Bitmap(MapSizX, MapSizY)
        If CheckBox5.Checked Then
            KozWNbuf = KozWN - 1
        Else
            KozWNbuf = 0
        End If


        Dim fpicbuf As Image

        ' BeginAccess must come before GetPixel/SetPixel on the wrapper and is paired with
        ' EndAccess afterwards.
        Dim blck As New BitmapPlus(baseBmp)
        blck.BeginAccess()

        Dim No_img_Color As Color = Color.FromArgb(50, 255, 0, 0) '薄い赤色 ROI枠色
        Dim no_Img_Bdr_Color As Color = Color.Orange                'ROIワク色
        With Picture1

            Dim ColHex As String
            Dim pgr2 As SolidBrush = New SolidBrush(Button24.BackColor)
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim KoRct As Rectangle
            For I = 0 To KozWNbuf

                ' With CheckBox5 checked, every KozW_No entry is treated as a file index; there is
                ' no negative-entry fallback here.
                If CheckBox5.Checked Then
                    If NASCx Then
                        fpicbuf = CreateImage("\\10.127.252.69\map\ThibanDT\" & KozDT(KozW_No(I)).URL)
                    Else
                        fpicbuf = CreateImage(MyDir & "\teiden\ThibanDT\" & KozDT(KozW_No(I)).URL)
                    End If
                    Jx(0) = KozDT(KozW_No(I)).X0 + 142.0F
                    Jx(1) = KozDT(KozW_No(I)).X1 + 142.0F
                    Jy(0) = KozDT(KozW_No(I)).Y0 + 42.0F
                    Jy(1) = KozDT(KozW_No(I)).Y1 + 42.0F
                Else
                    ' In single mode the caller's Jx/Jy corners are used as given.
                    fpicbuf = Picture9.Image
                End If

                If fpicbuf Is Nothing Then Exit For

                xMa = XE + MapSizX / 2 * Xpc
                XMi = XE - MapSizX / 2 * Xpc
                yMa = YN + MapSizY / 2 * Ypc
                YMi = YN - MapSizY / 2 * Ypc

                If (xMa <= Jx(0) And xMa <= Jx(1)) Or (XMi >= Jx(0) And XMi >= Jx(1)) Or (yMa <= Jy(0) And yMa <= Jy(1)) Or (YMi >= Jy(0) And YMi >= Jy(1)) Then
                Else

                    Dim targetBmp As Bitmap = CType(fpicbuf, Bitmap)
                    Dim targetblck As New BitmapPlus(targetBmp)

                    targetblck.BeginAccess()
                    If targetblck Is Nothing Then Exit For

                    ' Map_Pixel here holds inclusive loop bounds, not a Rectangle width and
                    ' height.
                    Map_Pixel(0) = 0
                    Map_Pixel(1) = fpicbuf.Width - 1
                    Map_Pixel(2) = 0
                    Map_Pixel(3) = fpicbuf.Height - 1

                    If fpicbuf.Height / fpicbuf.Width > 1.4 Then
                        If CheckBox4.Checked Then
                            ' The tall-image crop is slightly wider here, 370–4312 by 595–4565.
                            ' Both tall cases still shift corners 0 and 1 by the same fractions as
                            ' 用地図表示.
                            Map_Pixel(0) = 370
                            Map_Pixel(1) = 4312
                            Map_Pixel(2) = 595
                            Map_Pixel(3) = 4565
                        Else
                        End If

                        MapXY0(0) = (Jx(0) - Jx(1))
                        MapXY0(1) = (Jy(0) - Jy(1))
                        KZФ(1) = Jx(1) - MapXY0(0) * 0.094282084
                        KZФ(0) = Jx(0) + MapXY0(0) * 0.094282084

                        Kλ(0) = Jy(0) + MapXY0(1) * 0.150277358
                        Kλ(1) = Jy(1) - MapXY0(1) * 0.517902168

                    Else
                        MapXY0(0) = (Jx(0) - Jx(1))
                        MapXY0(1) = (Jy(0) - Jy(1))
                        KZФ(1) = Jx(1)
                        KZФ(0) = Jx(0)
                        Kλ(0) = Jy(0)
                        Kλ(1) = Jy(1)
                    End If

                    ' Example: a 200-unit corner span at Xpc 0.25 is 800 screen pixels; for a
                    ' 4000-pixel-wide image, cX = 0.2 screen pixels per source pixel. b0 and b1
                    ' are the screen x of corner 1 and the screen y of corner 0.
                    WorldP(0) = (KZФ(0) - KZФ(1)) / Xpc
                    WorldP(1) = (Kλ(0) - Kλ(1)) / Ypc
                    b0 = (KZФ(1) - XMi) / Xpc
                    b1 = (yMa - Kλ(0)) / Ypc
                    cX = WorldP(0) / targetBmp.Width
                    cY = WorldP(1) / targetBmp.Height


                    ' From here on, errors inside the pixel loop are skipped without notice.
                    On Error Resume Next
                    ' Pw rounds the scale up from 0.25; for example cX = 0.2 gives Int(0.95) = 0,
                    ' raised to 1, and cX = 1.5 gives 2. Only the top-left pixel of each Pw-sized
                    ' cell is written.
                    Pw = Int(cX + 0.75)
                    If Pw = 0 Then Pw = 1

                    For Px = Map_Pixel(0) To Map_Pixel(1)
                        For Py = Map_Pixel(2) To Map_Pixel(3)
                            Dim col As Color = Color.FromArgb(255, 255, 255, 255)
                            col = targetblck.GetPixel(Px, Py)
                            ' For an opaque pixel, Hex gives eight digits AARRGGBB, so the Mid
                            ' calls read red, green and blue. Grey pixels (R = G = B) darker than
                            ' 200 are drawn in Button24's colour.
                            ColHex = Hex(col.ToArgb)
                            If Mid(ColHex, 3, 2) = Mid(ColHex, 5, 2) And Mid(ColHex, 3, 2) = Mid(ColHex, 7, 2) And Val("&h" & Mid(ColHex, 3, 2)) < 200 Then
                                KoRct.X = Int(b0 + Px * cX - Pw / 2)
                                KoRct.Y = Int(b1 + Py * cY - Pw / 2)
                                KoRct.Width = Pw
                                KoRct.Height = Pw

                                KoRct.X = Int(b0 + Px * cX - Pw / 2)
                                KoRct.Y = Int(b1 + Py * cY * 1.002 - Pw / 2)
                                KoRct.Width = Pw
                                KoRct.Height = Pw

                                ' Pixels are written only strictly inside the left and top edges
                                ' and within the bitmap size.
                                If KoRct.X > 0 And KoRct.Y > 0 And KoRct.X < baseBmp.Width And KoRct.Y < baseBmp.Height Then
                                    blck.SetPixel(KoRct.X, KoRct.Y, Button24.BackColor)
                                End If
                            Else
                                ' Any other colour is copied as-is, except opaque white, which is
                                ' left as the bitmap's background.
                                If col <> Color.FromArgb(255, 255, 255, 255) Then
                                    KoRct.X = Int(b0 + Px * cX - Pw / 2)
                                    KoRct.Y = Int(b1 + Py * cY * 1.002 - Pw / 2)
                                    KoRct.Width = Pw
                                    KoRct.Height = Pw
                                    If KoRct.X > 0 And KoRct.Y > 0 And KoRct.X < baseBmp.Width And KoRct.Y < baseBmp.Height Then
                                        blck.SetPixel(KoRct.X, KoRct.Y, col)
                                    End If

                                End If
                            End If
                        Next Py
                    Next Px
                    targetblck.EndAccess()
                End If
                ' Sheet images are disposed only in multi-sheet mode; Picture9's image is left
                ' alone.
                If CheckBox5.Checked Then fpicbuf.Dispose()
            Next I


            Picture1.Refresh()
            blck.EndAccess()
            pgr2.Dispose()

            ' Pixels never written stay black and become transparent, so only copied map pixels
            ' cover Picture1.
            baseBmp.MakeTransparent(Color.Black)
            Picture1.BackgroundImage = baseBmp

        End With
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the corners from the text boxes when no third corner is set, then redraws through
    ''' 用地図表示.
    ''' </summary>
    Private Sub Button21_Click(sender As System.Object, e As System.EventArgs) Handles Button21.Click
        Dim a(1) As Integer

        ' The three corners are built exactly as in 用地図表示's text-box branch: corner 0 from
        ' TextBox10/9, corner 1 from TextBox13/12 and corner 2 from TextBox10/12, each plus
        ' TBx/TBy.
        If Jx(2) <= 0 Then
            Dim X1, Y1 As Double

            X1 = 平面直角座標変換.λ(Val(TextBox11.Text), Val(TextBox10.Text) + Val(TBx.Text), Val(TextBox9.Text) + Val(TBy.Text), 1)
            Y1 = 平面直角座標変換.φ(Val(TextBox11.Text), Val(TextBox10.Text) + Val(TBx.Text), Val(TextBox9.Text) + Val(TBy.Text), 1)
            Jx(0) = 平面直角座標変換.日本測地変換X(Y1, X1)
            Jy(0) = 平面直角座標変換.日本測地変換Y(Y1, X1)

            X1 = 平面直角座標変換.λ(Val(TextBox11.Text), Val(TextBox13.Text) + Val(TBx.Text), Val(TextBox12.Text) + Val(TBy.Text), 1)
            Y1 = 平面直角座標変換.φ(Val(TextBox11.Text), Val(TextBox13.Text) + Val(TBx.Text), Val(TextBox12.Text) + Val(TBy.Text), 1)
            Jx(1) = 平面直角座標変換.日本測地変換X(Y1, X1)
            Jy(1) = 平面直角座標変換.日本測地変換Y(Y1, X1)

            X1 = 平面直角座標変換.λ(Val(TextBox11.Text), Val(TextBox10.Text) + Val(TBx.Text), Val(TextBox12.Text) + Val(TBy.Text), 1)
            Y1 = 平面直角座標変換.φ(Val(TextBox11.Text), Val(TextBox10.Text) + Val(TBx.Text), Val(TextBox12.Text) + Val(TBy.Text), 1)
            Jx(2) = 平面直角座標変換.日本測地変換X(Y1, X1)
            Jy(2) = 平面直角座標変換.日本測地変換Y(Y1, X1)
        End If

        用地図表示(Jx, Jy)  '図面を再度表示する

    End Sub
End Class
