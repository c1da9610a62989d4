Option Strict Off
Option Explicit On

Partial Friend Class Form2

    ''' <summary>
    ''' Waits ms milliseconds while the window keeps answering (DoEvents).
    ''' </summary>
    Public Sub TimLoop(ByVal ms As Integer)
        Dim Tend As Long = Environment.TickCount + ms
        Do While Environment.TickCount < Tend
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Sets the Shape2 view frame to the part of the map that zoom level n covers around xPo/yPo:
    ''' half the width and height for each level above MapSiz.
    ''' </summary>
    Sub CasolV(ByVal n As Short)
        xC = MapSizX / 2 ^ (n - MapSiz)
        yC = MapSizY / 2 ^ (n - MapSiz)
        xL(0) = xPo - xC / 2 : xL(1) = xPo + xC / 2
        yL(0) = yPo - yC / 2 : yL(1) = yPo + yC / 2
        Shape2.Left = xL(0) : Shape2.Width = xC
        Shape2.Top = yL(0) : Shape2.Height = yC
        Picture1.Refresh() : Shape2_Vew()
    End Sub

    ''' <summary>
    ''' 座標検索 (Frame12): Text8(0..2) east and Text8(3..5) north in degrees, minutes and seconds.
    ''' With 世界測地 (IdoKeido(1)) checked the point is turned into the map's datum first.
    ''' Form1 calls this with no sender.
    ''' </summary>
    Public Sub Command19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command19.Click
        Dim Ex As Double = Val(Text8(0).Text) + Val(Text8(1).Text) / 60 + Val(Text8(2).Text) / 3600
        Dim Ny As Double = Val(Text8(3).Text) + Val(Text8(4).Text) / 60 + Val(Text8(5).Text) / 3600
        If IdoKeido(1).Checked Then
            JyX = 平面直角座標変換.日本測地変換X(Ny, Ex)
            JyY = 平面直角座標変換.日本測地変換Y(Ny, Ex)
        Else
            JyX = Ex
            JyY = Ny
        End If
        MapSiz = 12
        Option1(11).Checked = True
        Picture1.Refresh()
        DNoJp = 2
        Command1_Click(Command1, New System.EventArgs())
        DNoJp = 0
    End Sub

    ''' <summary>雷データ更新: reloads the lightning file and redraws when it has changed.</summary>
    Public Sub NGR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NGR.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        If NewDTlood() = 1 Then
            Picture1.Image = Nothing
            Call JyusouHyouji()
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Redraws the map with every pinned callout of K_No (Tag &gt; 0 a conduit, &lt; 0 a manhole,
    ''' 0 a released slot) and its leader line, as PictureBox7/8_DoubleClick pin them.
    ''' </summary>
    Sub 管路_MH再表示()
        Dim I As Short, Kai As Short, PLx As Short, Dy As Short
        Dim Ax As Graphics, SPen As Pen
        Picture1.Image = Nothing
        Call JyusouHyouji()
        If Check1.Checked Then Kai = 2 Else Kai = 1
        Ax = AutoGraphics(Picture1)
        SPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(QBColor(8)), 1)
        For I = 0 To K_NoN
            If K_No(0, I) > 0 Then
                管路配置表示(Ax, K_No(1, I), K_No(2, I), K_No(0, I))
                Dy = 45 * Kai
            ElseIf K_No(0, I) < 0 Then
                マンホール情報表示(Ax, K_No(1, I), K_No(2, I), -K_No(0, I))
                Dy = 11 * Kai
            Else
                Continue For
            End If
            If K_No(3, I) - 20 > K_No(1, I) Then PLx = K_No(1, I) + 60 * Kai Else PLx = K_No(1, I)
            Ax.DrawLine(SPen, K_No(3, I), K_No(4, I), PLx, K_No(2, I) + Dy)
            Ax.DrawLine(SPen, K_No(1, I), K_No(2, I) + Dy, K_No(1, I) + 60 * Kai, K_No(2, I) + Dy)
        Next
        Ax.Dispose()
        Picture1.Refresh()
    End Sub

    ''' <summary>
    ''' Draws the digital parcel shapes of 地番Shape読込 over Picture1. The program holds no
    ''' loader or layout for that data, so there is nothing to draw.
    ''' </summary>
    Public Sub 地番Shape表示()
    End Sub

End Class
