' Draws maintenance points from HDnxy onto Form2.Picture1 as coloured glyphs and optional text
' labels, and provides angle helpers in degrees. HosyuPoint makes two passes: the first filters
' points to the visible area, draws their glyphs and records their indices in HPointNo, and the
' second reuses only those indices to add captions or Label5 controls. HPointN is left at -1 when
' the feature is off or nothing is visible.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Partial Module Module1


    Public Sub HosyuPoint()
        Dim HColor(20) As Integer
        Dim HTDT(20) As String
        Dim i, k, C As Integer
        Dim HKX, HKY, HHX, HHY As Single
        Dim R, G, B As Integer
        Dim HXP, HYP, HrX, HYX As Single
        Dim Hzu, Hyu, HI As Integer
        Dim HD, HS As Single
        Dim ATFont As New Font("ＭＳ Ｐゴシック", Form2.PSZ(HPsz).Text, FontStyle.Regular, GraphicsUnit.Point, 128)
        Dim HiCol As Color
        Dim HNx, HNy As Short
        Dim HPMax As Integer = -1
        HPointN = -1
        If Form2.HPoint(0).Checked = False Then Exit Sub
        Form2.Cursor = Cursors.WaitCursor
        ' Bounds reach 100 pixels beyond each edge of the view, plus 0.005, so glyphs sitting just
        ' outside the edge are still drawn.
        HKX = XE + (MapSizX + 200) / 2 * Xpc + 0.005
        HHX = XE - (MapSizX + 200) / 2 * Xpc - 0.005
        HKY = YN + (MapSizY + 200) / 2 * Ypc + 0.005
        HHY = YN - (MapSizY + 200) / 2 * Ypc - 0.005


        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc
        Dim HBr As SolidBrush
        Dim gra As Graphics
        For k = 0 To HColMax
            ' The value named R is passed as RGB's blue argument and B as red, so index 0 comes
            ' out blue, HColMax comes out red and the middle index comes out green.
            R = (Cos(k / HColMax * 3.14) + 1) * 128
            G = Sin(k / HColMax * 3.14) * 256
            B = (Cos(k / HColMax * 3.14) - 1) * (-128)
            HColor(k) = RGB(B, G, R)
        Next k
        For i = 0 To 20
            ' Each glyph is one character of Keijyou, picked by the shape index in HColDT(2 + 3 *
            ' i).
            HTDT(i) = Mid(Keijyou, i + 1, 1)
        Next i


        gra = Form2.AutoGraphics(Form2.Picture1)

        For i = 0 To HoDTMax
            ' HDnxy holds each point as an x,y pair at 2i and 2i+1, stored as offsets from 142 and
            ' 42.
            If HDnxy(2 * i) + 142 < HKX And HDnxy(1 + 2 * i) + 42 < HKY And HDnxy(2 * i) + 142 > HHX And HDnxy(1 + 2 * i) + 42 > HHY Then
                If Form2.座標位置補正データToolStripMenuItem.Checked = True And MapSiz >= 6 Then
                    HD = 座標補正.ZuXYZn(HDnxy(2 * i), HDnxy(1 + 2 * i), HS, Hzu) '緯度経度から座標を計算
                End If
                ' Converts to pixels with Y flipped. A point at Xmin + 10 * Xpc lands at Hrx = 10,
                ' and a point at YMax lands at Hyx = 0.
                Hrx = (HDnxy(2 * i) + HD + 142.0 - Xmin) / Xpc
                Hyx = (YMax - HDnxy(1 + 2 * i) - HS - 42) / Ypc
                HPointN = HPointN + 1
                ' HPMax tracks this call's array bound, so HPointNo grows one slot per visible
                ' point.
                If HPointN > HPMax Then
                    HPMax = HPointN
                    ReDim Preserve HPointNo(HPMax)
                End If
                HPointNo(HPointN) = i
                HiCol = System.Drawing.ColorTranslator.FromOle(HColor(HColDT(1 + 3 * i)))
                ' Shifting by 5 pixels places the glyph roughly around the point. Assigning to
                ' Short rounds the value.
                HNx = Hrx - 5
                HNy = Hyx - 5
                HBr = New SolidBrush(HiCol)
                gra.DrawString(HTDT(HColDT(2 + 3 * i)), ATFont, HBr, HNx, HNy)
                HBr.Dispose()
            End If
        Next i

        ATFont = Compatibility.VB6.FontChangeBold(ATFont, False)
        If Form2.HPoint(1).Checked = True Or (Form2.HPoint(2).Checked = True) Then
            If GR3D = 3 And Sizu < 6 Then
                HiCol = System.Drawing.ColorTranslator.FromOle(QBColor(14))
            Else
                HiCol = System.Drawing.ColorTranslator.FromOle(QBColor(1))
            End If
            ' Only the indices recorded in the first pass get labels, and their pixel positions
            ' are recomputed the same way.
            For Hyu = 0 To HPointN
                i = HPointNo(Hyu)
                If Form2.座標位置補正データToolStripMenuItem.Checked = True And MapSiz >= 6 Then
                    HD = 座標補正.ZuXYZn(HDnxy(2 * i), HDnxy(1 + 2 * i), HS, Hzu) '緯度経度から座標を計算
                End If
                Hrx = (HDnxy(2 * i) + HD + 142 - Xmin) / Xpc
                Hyx = (YMax - HDnxy(1 + 2 * i) - HS - 42) / Ypc
                HNx = Hrx
                HNy = Hyx
                HBr = New SolidBrush(HiCol)
                If Form2.HPoint(1).Checked = True Then
                    gra.DrawString(HColDT(3 * i), ATFont, HBr, HNx, HNy)
                    Form2.TextOut(gra, HNx, HNy, HColDT(3 * i), ATFont, HiCol)
                End If
                HBr.Dispose()
                ' HI counts the Label5 controls used, starting at Label5(1), so no more than 199
                ' are shown.
                If Form2.HPoint(2).Checked = True And HI < 199 And Sizu > 6 And Len(HTxtDT(i).DT.TrimEnd()) > 0 Then
                    Form2.Label5(HI + 1).Top = Hyx : Form2.Label5(HI + 1).Left = Hrx + 10
                    Form2.Label5(HI + 1).Tag = HNx.ToString + "," + HNy.ToString

                    If Form2.電柱No下6付ToolStripMenuItem.Checked Then
                        ' Keeps only the last 6 characters of the DentyuNo result ahead of the
                        ' text.
                        Form2.Label5(HI + 1).Text = Right(DentyuNo(HDnxy(2 * i) + 142.0, HDnxy(2 * i + 1) + 42.0), 6) & " " & HTxtDT(i).DT.TrimEnd()
                    ElseIf Form2.電柱No下12桁付ToolStripMenuItem.Checked Then
                        Form2.Label5(HI + 1).Text = DentyuNo(HDnxy(2 * i) + 142.0, HDnxy(2 * i + 1) + 42.0) + " " & HTxtDT(i).DT.TrimEnd()
                    Else
                        Form2.Label5(HI + 1).Text = HTxtDT(i).DT.TrimEnd()
                    End If
                    Form2.Label5(HI + 1).Visible = True : HI = HI + 1
                End If
            Next Hyu

        End If
        Form2.Cursor = Cursors.Default
        gra.Dispose()

    End Sub
    '*******************************************************
    Public Function RTan(ByRef X As Single, ByRef Y As Single) As Single
        ' VB's True is -1, so 180 is added when X < 0. For X = -1 and Y = 1, Atan gives -45, which
        ' becomes 135. Results lie between -90 and 270.
        RTan = Math.Atan(Y / X) * 180 / 3.14159265 - (X < 0) * 180

    End Function
    '******************************************************
    Public Function DerR(ByRef R1 As Single, ByRef R2 As Single) As Single
        ' Wraps the difference once by 360 into -180..180. For R1 = 10 and R2 = 350, -340 becomes
        ' 20.
        DerR = R1 - R2 - (R1 - R2 < -180) * 360 + (R1 - R2 > 180) * 360

    End Function
    '*******************************************************
    Public Function ftp_GIS(ByRef FName As String) As String

        Return ""
    End Function

End Module
