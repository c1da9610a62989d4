' Draws the points and lines of each named route onto Form2.Picture1 over the current map view.
' Names containing "V" set the line colour and width, and each point's third value drives an
' optional marker and label. The indexes of the points that get a marker are collected in T_SoGrN,
' and T_Tou ends as the last used slot. The points of all routes sit back to back in KanroDt, and
' Ctyu walks through them using the count for each route in KanroSu.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D

Partial Module Module1

    '   路線データ

    '  グラフデータ用配列（等断面の位置座標）ポインタ　→　粗度座標番号　　　（ADO追加）


    Public Sub Souden_Tityu()

        Dim Font1 As New Font("ＭＳ Ｐゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Dim X1, X2, Y1, Y2 As Single
        Dim KaM As String

        Dim item, kasen, iTety As Short
        Dim i As Integer
        Dim x, y As Single

        Dim Ctyu As Integer

        Dim k1 As Short
        Dim DaX, DaY As Single
        Dim daishu As Short
        Dim Orign As Short
        Dim R_Col As Color
        Dim KawaP As Pen
        Dim PLCol As Short

        Dim G As Graphics = Form2.AutoGraphics(Form2.Picture1)


        Form2.Cursor = Cursors.WaitCursor

        ' The clip window is the visible MapSizX by MapSizY pixel area around XE,YN, widened by
        ' 500 pixels on each side, so a line from a point just off-screen still reaches the edge.
        ' X1 and Y2 are the upper bounds, X2 and Y1 the lower ones.
        X1 = CType(XE + (1000 + MapSizX) / 2 * Xpc, Single)
        X2 = CType(XE - (1000 + MapSizX) / 2 * Xpc, Single)
        Y2 = CType(YN + (1000 + MapSizY) / 2 * Ypc, Single)
        Y1 = CType(YN - (1000 + MapSizY) / 2 * Ypc, Single)
        ' YMax and Xmin are the map coordinates of the top-left corner. Y is flipped because
        ' screen rows grow downward.
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc

        PLCol = 1
        R_Col = ColorTranslator.FromOle(QBColor(9))

        ' -1 means no marker is recorded yet. Each marker raises T_Tou and grows T_SoGrN to
        ' T_Tou+1 slots.
        T_Tou = -1

        For i = 0 To KanroMeiN
            x = 0
            y = 0

            kasen = 2
            k1 = InStr(KanroMei(i), "V", CompareMethod.Binary) 'k1 = ヴィが見つからないと０
            If k1 > 0 Then
                ' The number is read from the text that ends two characters before the "V". For
                ' example, with "V" at position 5, characters 1 to 3 are passed to Val.
                iTety = CType(Val(Mid(KanroMei(i), 1, k1 - 2)), Short)
                If iTety > 270 Then
                    kasen = 9 '琴似
                ElseIf iTety > 105 Then
                    kasen = 12 '石狩川12,空知川11
                ElseIf iTety > 65 Then
                    kasen = 10 '美瑛

                Else
                    kasen = 8
                End If
            End If

            For item = 0 To KanroSu(i) - 1
                ' Stored coordinates are shifted by 142 and 42 before both the window test and the
                ' pixel conversion.
                If KanroDt(item + Ctyu, 0) + 142 < X1 And _
                   KanroDt(item + Ctyu, 1) + 42 < Y2 And _
                   KanroDt(item + Ctyu, 0) + 142 > X2 And _
                   KanroDt(item + Ctyu, 1) + 42 > Y1 Then

                    DaX = CType((KanroDt(item + Ctyu, 0) + 142 - Xmin) / Xpc, Single)
                    DaY = CType((YMax - (KanroDt(item + Ctyu, 1) + 42)) / Ypc, Single)

                    ' A third value of -1 means the point gets no marker or label, but it can
                    ' still be joined by a line.
                    If MapSiz > 4 And KanroDt(item + Ctyu, 2) <> -1 Then
                        PLCol = 1

                        If Form2.TetuNo(0).Checked Then
                            daishu = 2
                        Else
                            daishu = 1
                        End If
                        KawaP = New Pen(ColorTranslator.FromOle(QBColor(2)), PLCol)
                        G.DrawEllipse(KawaP, DaX - daishu, DaY - daishu, 2 * daishu, 2 * daishu)
                        KawaP.Dispose()

                        T_Tou = T_Tou + 1

                        ReDim Preserve T_SoGrN(T_Tou)
                        T_SoGrN(T_Tou) = item + Ctyu

                        If MapSiz > 5 And Form2.TetuNo(1).Checked Then
                            KaM = CType(Int(KanroDt(item + Ctyu, 2)), String)
                            If (Val(KaM) > 9000) Then

                            Else
                                If Int(KanroDt(item + Ctyu, 2)) < KanroDt(item + Ctyu, 2) Then
                                    ' A fraction becomes a suffix after "-". For example, 12.345
                                    ' gives "12-345", and the +0.1 keeps float error from giving
                                    ' 344.
                                    KaM = KaM + "-" + CType(Int((KanroDt(item + Ctyu, 2) - Int(KanroDt(item + Ctyu, 2))) * 1000 + 0.1), String)
                                End If

                                On Error Resume Next
                                ' If the step to the next point rises or falls the same way in X
                                ' and Y, the label sits at 0; otherwise it is raised 12 pixels.
                                If (KanroDt(item + Ctyu + 1, 0) - KanroDt(item + Ctyu, 0)) * _
                                   (KanroDt(item + Ctyu + 1, 1) - KanroDt(item + Ctyu, 1)) > 0 Then
                                    Orign = 0
                                Else
                                    Orign = -12
                                End If
                                On Error GoTo 0

                                Dim Brush1 As New SolidBrush(R_Col)
                                G.DrawString(KaM, Font1, Brush1, DaX + 2, DaY + 2 + Orign)
                                Brush1.Dispose()
                            End If
                        End If
                    End If

                    ' x,y hold the previous in-window point. A zero pair after a route start or an
                    ' off-window point breaks the line. DashStyle 2 is Dot.
                    If x <> 0 Or y <> 0 Then
                        If kasen = 9 Then '琴似
                            PLCol = 3

                        Else
                            PLCol = 2
                        End If
                        Dim Pat As Short = 2
                        KawaP = New Pen(ColorTranslator.FromOle(QBColor(kasen)), PLCol)
                        KawaP.DashStyle = CType(Pat, DashStyle)
                        G.DrawLine(KawaP, DaX, DaY, x, y)
                        KawaP.Dispose()
                    End If
                    x = DaX
                    y = DaY
                Else
                    x = 0
                    y = 0
                End If
            Next
            ' After the loop, item equals KanroSu(i). For example, 5 points advance Ctyu by 5.
            Ctyu = Ctyu + item
        Next
        G.Dispose()
        Font1.Dispose()
        Form2.Picture1.Refresh()
        Form2.Cursor = Cursors.Default
    End Sub
End Module
