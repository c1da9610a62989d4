''' <summary>
''' Bins point records into a grid and draws a colour legend scaled to the binned totals. RaiDtSyori
''' maps E and N to a cell and ignores cells outside 0–560 by 0–512. It adds T (1 when T is 0) to
''' layer 0 when a is positive and to layer 1 otherwise, adds T times |a| to layer 2 or 3, and
''' tracks each layer's maximum in RaiMesyuMax. RaiHanrei turns RaiMsSel 1–6 into one of those
''' maxima, or for 3 and 6 the sum of a pair, scales it by Kyori^1.6, and derives MColMax and the
''' step RaiHaDt. It then fills ColCord with a trigonometric colour ramp and draws swatches and
''' range labels in Picture3.
''' </summary>
Module Hosyu
    '                                                                  '23.01.04
    Public Structure RaiTp
        Dim DeTm As Integer
        Dim N, E As Short
        Dim I As Byte
    End Structure
    Public Structure RaiTpT
        Dim Dt As RaiTp
        Dim T As Byte
    End Structure
    Public RaiMesyuMax(3) As Integer
    Public RaiMesyu As Integer(,,)
    Public RaiHaDt, RaiMsSel As Integer
    Public Mx, My_Renamed As Integer

    Sub RaiDtSyori(ByRef E As Short, ByRef N As Short, ByRef a As Short, ByRef T As Byte)

        Dim e0, N0 As Short
        'XY座標変換

        e0 = Int((E + 1000) * 0.08)
        N0 = Int((N - 1000) * 0.12) - 40

        If e0 >= 0 And N0 >= 0 And e0 <= 560 And N0 <= 512 Then

            If a > 0 Then
                RaiMesyu(e0, N0, 0) = RaiMesyu(e0, N0, 0) + T - (T = 0)
                If RaiMesyuMax(0) < RaiMesyu(e0, N0, 0) Then
                    RaiMesyuMax(0) = RaiMesyu(e0, N0, 0)
                    Mx = e0 : My_Renamed = N0
                End If

                RaiMesyu(e0, N0, 2) = RaiMesyu(e0, N0, 2) + a * (T - (T = 0))
                If RaiMesyuMax(2) < RaiMesyu(e0, N0, 2) Then
                    RaiMesyuMax(2) = RaiMesyu(e0, N0, 2)
                End If

            Else
                RaiMesyu(e0, N0, 1) = RaiMesyu(e0, N0, 1) + T - (T = 0)
                If RaiMesyuMax(1) < RaiMesyu(e0, N0, 1) Then
                    RaiMesyuMax(1) = RaiMesyu(e0, N0, 1)
                End If

                RaiMesyu(e0, N0, 3) = RaiMesyu(e0, N0, 3) - a * (T - (T = 0))
                If RaiMesyuMax(3) < RaiMesyu(e0, N0, 3) Then
                    RaiMesyuMax(3) = RaiMesyu(e0, N0, 3)
                End If
            End If

        End If
    End Sub

    Public Sub RaiHanrei(ByRef ColCord() As Int32)

        Dim B As Int32
        Dim R, K, Col, Rd As Short
        Dim F As Integer
        Dim XN, XE As Short
        Dim BColor As Color

        '間隔の初期値

        If Sizu >= 4 Then
            Kyori = 1
        ElseIf Sizu = 3 Then    '1万
            Kyori = 2
        ElseIf Sizu = 2 Then
            Kyori = 5
        ElseIf Sizu <= 1 Then
            Kyori = 10
        End If
        R = RaiMsSel - 1

        Form2.Picture3.Visible = True
        Form2.Picture3.BackgroundImage = Nothing
        Form2.Picture3.Image = Nothing

        '------------------ColCordの設定--
        If R > 5 Then
            F = 30
        Else
            If (R + 1) Mod 3 = 0 Then
                F = RaiMesyuMax(R - 2 - R \ 3) + RaiMesyuMax(R - 1 - R \ 3)
            Else
                F = RaiMesyuMax(R - R \ 3)
            End If
        End If

        F = F * Kyori ^ 1.6

        If R > 5 Then
            F = 150
        End If

        If F < 20 Then
            MColMax = F - 1
            RaiHaDt = 1
        Else
            MColMax = 20
            RaiHaDt = Int(F / 40)
            If RaiHaDt = 0 Then
                RaiHaDt = 1
            End If
        End If

        ' The size uses the MColMax computed above.
        Form2.Picture3.Top = Form2.ClientRectangle.Height - (MColMax * 12 + 30)
        Form2.Picture3.Left = Form2.ClientRectangle.Width - 80
        Form2.Picture3.Width = 80
        Form2.Picture3.Height = MColMax * 12 + 30

        XE = 3
        XN = 0
        BColor = ColorTranslator.FromOle(RGB(0, 0, 0))
        Form2.TextOut_H(Form2.Picture3, XE, XN, Form2.RaiMs(R).Text, BColor)

        For K = 0 To MColMax
            B = Math.Cos(K / 2 / Math.Max(MColMax, 1) * 3.14) * 220
            Col = (Math.Cos(K * 3 / Math.Max(MColMax, 1) * 3.14) + 1) * 128
            Rd = (Math.Sin(-K / Math.Max(MColMax, 1) * 3.14) + 1) * 256
            ColCord(K) = RGB(Rd, Col, B)
        Next K

        '--------ColCordの設定-------------------

        For K = 0 To MColMax
            XE = 2
            XN = K * 12 + 12
            BColor = ColorTranslator.FromOle(ColCord(K))
            Form2.TextOut_H(Form2.Picture3, XE, XN, "■", BColor)

            XE = 15
            XN = K * 12 + 12
            If K < MColMax Then
                Form2.TextOut_H(Form2.Picture3, XE, XN, "～" & RaiHaDt * (K + 1), BColor)
            Else
                Form2.TextOut_H(Form2.Picture3, XE, XN, RaiHaDt * K + 1 & "～", BColor)
            End If
        Next K

    End Sub
End Module
