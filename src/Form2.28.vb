Option Strict Off
Option Explicit On

Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called by MouseDown after high-voltage span IMI was picked at pixel (X, Y): the pole at the
    ''' nearer end of the span (Line2 holds its screen ends) goes into the focused box. The start
    ''' pole also sets the feeder TextBox3, which the end pole must then lie on.
    ''' </summary>
    Sub 経路No入力(ByVal X As Double, ByVal Y As Double, ByVal IMI As Integer)
        Dim E As Integer = 0
        If (X - Line2.X1) ^ 2 + (Y - Line2.Y1) ^ 2 > (X - Line2.X2) ^ 2 + (Y - Line2.Y2) ^ 2 Then E = 1
        If TextBox1.Focused Then
            TextBox1.Text = 高圧柱No(IMI, E)
            TextBox3.Text = FedNo(HiWnP(2, IMI))
            TextBox2.Focus()
        Else
            TextBox2.Text = 高圧柱No(IMI, E)
            Button2.Focus()
        End If
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItem3.Click
        If ToolStripMenuItem3.Checked = False Then
            ToolStripMenuItem3.Checked = True
            Frame13.Visible = True
            Button3.Enabled = False
            Button4.Enabled = False
            TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox4.Text = ""
            TextBox1.Focus()
        Else
            ToolStripMenuItem3.Checked = False
            Frame13.Visible = False
        End If
        フレーム()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox1.TextChanged, TextBox2.TextChanged, TextBox3.TextChanged
        ' 経路検索 is offered once both poles and the feeder are given, clicked or typed.
        Button2.Enabled = TextBox1.Text <> "" And TextBox2.Text <> "" And Val(TextBox3.Text) > 0
    End Sub

    ''' <summary>
    ''' Shortest route over the high-voltage spans on screen of feeder TextBox3 from TextBox1 to
    ''' TextBox2, not through the poles of the OFF switches in TextBox4 (last four characters of
    ''' the switch No, ","-separated). The route is drawn; the span table (線種Copy) and the table
    ''' as the low-voltage search gives it (詳細Copy) are kept in Button3/Button4.Tag.
    ''' </summary>
    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
        Dim Jidan(,) As Integer
        Dim i, k, m, n As Integer
        Dim X(1), Y(1) As Single
        Dim Jogai As String = ""
        Dim Moto, Sen As String
        Dim g As Graphics
        Dim Pen2 As New Pen(ColorTranslator.FromOle(QBColor(9)), 2)

        For i = 0 To HigikoN
            If KaiFedNo(hiGrN(0, i)) = Val(TextBox3.Text) And InStr("," & TextBox4.Text & ",", "," & Strings.Right(開閉器No(hiGrN(0, i)), 4) & ",") > 0 Then
                Jogai = Jogai & "," & DentyuNo(Kaixy(2 * hiGrN(0, i)) + 142, Kaixy(1 + 2 * hiGrN(0, i)) + 42)
            End If
        Next
        Jidan = 高圧経路(TextBox1.Text, TextBox2.Text, Val(TextBox3.Text), Jogai)
        If Jidan Is Nothing Then MsgBox("経路が見つかりませんでした。") : Exit Sub
        g = AutoGraphics(Picture1)
        Moto = "開始柱" & vbTab & "サイズ" & vbTab & "(地中)" & vbTab & "(径間)" & vbTab & "座標から求めた径間" & vbTab & "世界座標東経(E)" & vbTab & "世界座標北緯(N)"
        Sen = "自己柱" & vbTab & "相手柱" & vbTab & "サイズ" & vbTab & "フィーダ" & vbTab & "径間" & vbTab & "方式"
        ' Each row holds the pole at the start-side end m of one span; n is the other end.
        For i = 0 To UBound(Jidan, 2)
            k = HiWnP(2, Jidan(0, i)) : m = Jidan(1, i)
            For n = 0 To 1
                X(n) = Zdx(Y(n), HiWnP(n, Jidan(0, i))) + Dnxy(2 * n + 4 * k) + 142 : Y(n) = Y(n) + Dnxy(1 + 2 * n + 4 * k) + 42
            Next
            n = 1 - m
            g.DrawLine(Pen2, CSng((X(0) - Xmin) / Xpc), CSng((YMax - Y(0)) / Ypc), CSng((X(1) - Xmin) / Xpc), CSng((YMax - Y(1)) / Ypc))
            Moto = Moto & vbCrLf & 高圧柱No(Jidan(0, i), m) & vbTab & siz(k) & vbTab & IIf((Housiki(k) And 32) > 0, "地中", "-") & vbTab & Keikan(k) & vbTab & Format(Math.Sqrt((Y(0) - Y(1)) ^ 2 + ((X(0) - X(1)) * Math.Cos(Y(1) * 3.141592 / 180)) ^ 2) * 10000000 / 90, "##.0") & vbTab & X(m) + D_Gps(0) & vbTab & Y(m) + D_Gps(1)
            Sen = Sen & vbCrLf & 高圧柱No(Jidan(0, i), m) & vbTab & 高圧柱No(Jidan(0, i), n) & vbTab & siz(k) & vbTab & FedNo(k) & vbTab & Keikan(k) & vbTab & (Housiki(k) And &H7)
        Next
        ' The last row is the end pole, with no span of its own.
        If i > 0 Then Moto = Moto & vbCrLf & 高圧柱No(Jidan(0, i - 1), n) & vbTab & siz(k) & vbTab & "-" & vbTab & "-" & vbTab & "-" & vbTab & X(n) + D_Gps(0) & vbTab & Y(n) + D_Gps(1)
        Button3.Tag = Sen : Button4.Tag = Moto
        Button3.Enabled = True : Button4.Enabled = True
        g.Dispose()
        Picture1.Refresh()
    End Sub

    Private Sub Button3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button3.Click, Button4.Click
        ' 線種Copy and 詳細Copy each copy the table Button2 kept in their Tag.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(eventSender.Tag)
    End Sub

    Private Sub Button5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button5.Click
        TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox4.Text = "" : TextBox4.Tag = ""
        Button3.Enabled = False
        Button4.Enabled = False
        Picture1.Image = Nothing
        JyusouHyouji()
        TextBox1.Focus()
    End Sub

    Private Sub SouRot_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SouRot.Click
        SouRot.Checked = Not SouRot.Checked
        Frame15.Visible = SouRot.Checked
        フレーム()
    End Sub

    Private Sub SoRutL1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SoRutL1.Click
        ' The start tower is picked again.
        RadioButton1.Checked = True
    End Sub

    ''' <summary>
    ''' Copies the towers of line Button15.Tag from the start tower (SoRutL1.Tag) to the end tower
    ''' (SoRutL2.Tag), both indexes into Dt, as a tab-separated table.
    ''' </summary>
    Private Sub Button15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button15.Click
        Dim i, S As Integer
        Dim Moto As String = "送電線名" & vbTab & "鉄塔No" & vbTab & "世界座標東経(E)" & vbTab & "世界座標北緯(N)" & vbTab & "標高" & vbTab & "塔高"
        S = 1 : If Val(SoRutL1.Tag) > Val(SoRutL2.Tag) Then S = -1
        For i = Val(SoRutL1.Tag) To Val(SoRutL2.Tag) Step S
            ' A fraction of the tower number is a branch number in thousandths: 12.003 is "12-3".
            Moto = Moto & vbCrLf & Button15.Tag & vbTab & Int(Dt(2, i)) & IIf(Int(Dt(2, i)) <> Dt(2, i), "-" & Int((Dt(2, i) - Int(Dt(2, i))) * 1000 + 0.1), "") & vbTab & Dt(0, i) & vbTab & Dt(1, i) & vbTab & TeHDt(i, 0) & vbTab & TeHDt(i, 1)
        Next
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(Moto)
    End Sub

    Private Sub Button16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button16.Click
        SoRutL1.Text = "鉄塔No" : SoRutL1.Tag = ""
        SoRutL2.Text = "鉄塔No" : SoRutL2.Tag = ""
        RadioButton1.Checked = True
        Button15.Enabled = False
    End Sub
End Class
