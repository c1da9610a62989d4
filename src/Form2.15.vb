' Reads NMEA sentences from a GPS receiver on SerialPort1 and draws the position on the map
' picture, and also handles the pipe and manhole overlay menus. The DataReceived handler runs on
' the serial port's event thread, not the UI thread, and only writes shared fields: GPSDt, the
' track arrays Kiseki_XY/Kiseki_N and the GPSF flag. GPSTimer_Tick reads those fields on the UI
' thread and calls GPSカーソル to draw a marker, heading arrow and track. When centring is on, it also
' moves Panel1 so the position stays centred. The remaining handlers load T_Kanro.dat and
' MH_HH.dat, switch an enlarged mode, and drag or pin label boxes whose pinned positions are kept
' in K_No.
Option Explicit On
Imports System.Math

Partial Friend Class Form2
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Appends received text to RData and parses complete "$...CRLF" sentences from its front. Only
    ''' GGA (time, position, altitude, fix quality) and RMC (heading, speed) are used; any other
    ''' type is discarded.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' These statics persist between events: RData holds a partial sentence, LastLL the last
        ' stored position, and GPSHZ the number of events without a complete sentence.
        Static RData As String
        Static LastLL(1) As Double
        Static GPSHZ As Long
        ' Data(0) is the 1-based position of "$" and Data(1) that of the CRLF after it; InStr
        ' gives 0 when either is missing.
        Dim Data(1) As Short
        Dim StrDt() As String

        If SerialPort1.BytesToRead > 0 Then
            Dim result As String = SerialPort1.ReadExisting()
            RData &= result
            ' Once the buffer exceeds 500 characters without a "$" followed by a CRLF, it is
            ' emptied, so noise or a wrong baud rate cannot grow it without limit.
            If Len(RData) > 500 And (InStr(RData, "$") = 0 Or InStr(InStr(RData, "$") + 1, RData, vbCrLf) = 0) Then RData = ""

            Do
                Data(0) = InStr(RData, "$")
                Data(1) = InStr(Data(0) + 1, RData, vbCrLf)
                If Data(0) > 0 And Data(1) > 0 Then
                    ' BCC XORs the text between "$" and "*" and compares it with the two hex
                    ' digits before CRLF, and "*" must sit three characters before CRLF. For
                    ' "...*4F" the result is compared with &h4F. A sentence that fails is still
                    ' removed from the buffer below.
                    If BCC(Mid(RData, Data(0) + 1, Data(1) - Data(0) - 4)) = Val("&h" & Mid(RData, Data(1) - 2, 2)) And Mid(RData, Data(1) - 3, 1) = "*" Then
                        ' The type is read three characters after "$", skipping the two-letter
                        ' talker ID, so both "$GPGGA" and "$GNGGA" match.
                        If Mid(RData, Data(0) + 3, 3) = "GGA" Then
                            StrDt = Split(Mid(RData, Data(0), Data(1) - Data(0)), ",")
                            GPSDt(3) = Val(StrDt(6)) ' 0 測位状況 1 時刻 2 北緯 3 南緯 4  5 東経 6 受信機品質(0=要求不能、1=単独測位、2=DGPS測位、4=RTK測位、5=Float解、6=推定) 7 使用衛生数 9 標高
                            ' A position is taken only when field 4 is above zero; an empty field
                            ' gives Val 0 and keeps the old position. The hemisphere letters in
                            ' fields 3 and 5 are never read.
                            If Val(StrDt(4)) > 0 Then
                                ' GPSDt(0) is the time as an hhmmss integer with fractional
                                ' seconds dropped, so "123045.00" becomes 123045.
                                GPSDt(0) = Int(Val(StrDt(1)))
                                GPSDt(1) = IDO(Val(StrDt(2)))
                                GPSDt(2) = IDO(Val(StrDt(4)))
                                GPSDt(4) = Val(StrDt(9))
                                ' GPSF is raised only when latitude or longitude changed, which is
                                ' what lets GPSTimer_Tick proceed.
                                If LastLL(0) <> GPSDt(1) Or LastLL(1) <> GPSDt(2) Then
                                    LastLL(0) = GPSDt(1)
                                    LastLL(1) = GPSDt(2)
                                    GPSF = True
                                End If
                                If 軌跡を表示ToolStripMenuItem.Checked Then
                                    If 秒ToolStripMenuItem.Checked Then '秒ごと
                                        ' Column Kiseki_N+1 is grown before the count is raised,
                                        ' so Kiseki_N always indexes the last stored point. Row 0
                                        ' holds longitude and row 1 latitude.
                                        ReDim Preserve Kiseki_XY(1, Kiseki_N + 1)
                                        Kiseki_XY(0, Kiseki_N + 1) = GPSDt(2)
                                        Kiseki_XY(1, Kiseki_N + 1) = GPSDt(1)
                                        Kiseki_N += 1
                                    Else
                                        ' Since 100 is a multiple of 20, hhmmss Mod 20 equals the
                                        ' seconds Mod 20. For example, 123440 gives 0 and is kept,
                                        ' while 123445 gives 5 and is skipped, so only seconds 00,
                                        ' 20 and 40 add a point.
                                        If Val(GPSDt(0)) Mod 20 = 0 Then
                                            ReDim Preserve Kiseki_XY(1, Kiseki_N + 1)
                                            Kiseki_XY(0, Kiseki_N + 1) = GPSDt(2)
                                            Kiseki_XY(1, Kiseki_N + 1) = GPSDt(1)
                                            Kiseki_N += 1

                                        End If
                                    End If
                                End If
                            End If
                        ElseIf Mid(RData, Data(0) + 3, 3) = "RMC" Then
                            StrDt = Split(Mid(RData, Data(0), Data(1) - Data(0)), ",")
                            ' While the status is V, the heading and speed from the last active
                            ' fix stay in GPSDt.
                            If StrDt(2) = "A" Then 'A= Active,V = Void
                                GPSDt(5) = Val(StrDt(8)) '方位
                                GPSDt(6) = Val(StrDt(7)) * 1.852 '1kt=約1.852 km)
                            End If
                        End If
                    End If
                    ' Any complete sentence, valid or not, resets the no-sentence counter.
                    GPSHZ = 0
                    ' Drops everything through this CRLF; the +2 skips both CR and LF.
                    RData = Mid(RData, Data(1) + 2)
                    ' A CRLF beyond position 5 means another sentence may be waiting, so the code
                    ' jumps to P20 and loops again. Otherwise the remainder waits for the next
                    ' event.
                    If InStr(RData, vbCrLf) > 5 Then
                        GoTo P20
                    End If
                Else
                    ' After 100 events without a complete sentence, the port is switched to 4800
                    ' baud, the NMEA 0183 standard rate.
                    GPSHZ += 1
                    If GPSHZ >= 100 Then
                        SerialPort1.BaudRate = 4800
                        GPSHZ = 0
                    End If
                End If
                Exit Do
' P20 sits just before Loop, so the GoTo repeats the Do, while every other path reaches Exit Do.
P20:
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Computes the NMEA checksum as the XOR of every character code; an empty string gives 0. For
    ''' example, "AB" gives &amp;h41 Xor &amp;h42 = 3.
    ''' </summary>
    Function BCC(ByVal CmDt As String) As Integer
        Dim t As Long
        BCC = 0
        For t = 1 To Len(CmDt)
            BCC = BCC Xor Asc(Mid(CmDt, t, 1))
        Next
    End Function


    ''' <summary>
    ''' Converts NMEA ddmm.mmmm to decimal degrees: whole degrees come from dividing by 100, then
    ''' minutes/60 is added, so 3541.5 gives 35 + 41.5/60 = 35.69167. CLng rounds first, so 3599.6
    ''' gives 36 with a negative minute part of -0.4/60, which still sums to 35.99333.
    ''' </summary>
    Function IDO(ByVal Dg As Double) As Double
        IDO = CLng(Dg) \ 100
        IDO = IDO + (Dg - (IDO * 100)) / 60
    End Function

    ''' <summary>
    ''' Does nothing until GPSF marks a new position. It then converts latitude and longitude to map
    ''' coordinates and either keeps the point centred by moving Panel1, or only draws the marker
    ''' when the point lies inside the calculable range.
    ''' </summary>
    Private Sub GPSTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPSTimer.Tick
        If GPSF = False Then Exit Sub
        Dim Xg, Yg As Double, xGA As Single, yGA As Single
        Xg = 日本測地変換X(GPSDt(1), GPSDt(2))
        Yg = 日本測地変換Y(GPSDt(1), GPSDt(2))
        ' The calculable range reaches 200 px beyond the map image on each side horizontally and
        ' 100 px vertically, converted to map units with Xpc/Ypc around XE, YN.
        xMa = XE + (MapSizX + 400) / 2 * Xpc '計算可能範囲の最大X
        XMi = XE - (MapSizX + 400) / 2 * Xpc '計算可能範囲の最小X
        yMa = YN + (MapSizY + 200) / 2 * Ypc '計算可能範囲の最大Y
        YMi = YN - (MapSizY + 200) / 2 * Ypc '計算可能範囲の最小Y
        ' YMax is the top edge and Xmin the left edge of the map image in map units; both are used
        ' for pixel conversion here and in PictureBox8_DoubleClick.
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc


        ' Y is flipped because map Y grows upward while pixel Y grows downward.
        xGA = CSng((Xg - Xmin) / Xpc)
        yGA = CSng((YMax - Yg) / Ypc)
        If 中心移動ToolStripMenuItem.Checked Then
            ' The panel's centred offset is reduced by the point's distance from the picture
            ' centre, so the GPS point lands mid-window.
            PT = 50 - (Picture1.Height - Me.ClientRectangle.Height + 50) / 2 - (yGA - MapSizY / 2)
            PL = 7 - (Picture1.Width - Me.ClientRectangle.Width - 7) / 2 - (xGA - MapSizX / 2)
            Panel1.Top = PT
            Panel1.Left = PL
            ' These controls are placed in panel coordinates, so subtracting Panel1.Left/Top keeps
            ' them fixed on the form while the panel moves.
            PictureBox1.Left = Me.Width / 2 - 80 - Panel1.Left : PictureBox1.Top = Me.Height - 60 - Panel1.Top
            PictureBox2.Left = Me.Width / 2 - 80 - Panel1.Left : PictureBox2.Top = Me.Height - 60 - Panel1.Top '地図座標
            Label17.Left = Me.Width - 200 - Label17.Width - Panel1.Left : Label17.Top = Me.Height - 50 - Panel1.Top

            GPSカーソル(xGA, yGA)
            ' Redraws when the shifted panel no longer covers the client area on some side: top
            ' past 50, left past 7, or the right or bottom edge inside the window.
            If Me.ClientRectangle.Height > Picture1.Height + Panel1.Top Or Panel1.Top > 50 Or _
       Me.ClientRectangle.Width > Picture1.Width + Panel1.Left Or Panel1.Left > 7 Then
                Picture1.Image = Nothing
                PT = 50 - (Picture1.Height - Me.ClientRectangle.Height + 50) / 2
                PL = 7 - (Picture1.Width - Me.ClientRectangle.Width - 7) / 2
                ' While a wait cursor shows, the method returns with the panel left in its shifted
                ' place.
                If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
                DNoJp = 0
                ' xPo, yPo are the picture centre plus the panel's displacement from its centred
                ' spot, in picture pixels, less 2.
                xPo = Picture1.Width / 2 - Panel1.Left + PL - 2
                yPo = Picture1.Height / 2 - (Panel1.Top - PT) - 2
                If Google.Panl_ST Then '400 x 300 途中
                    Dim Bmp As New Bitmap(MapSizX, MapSizY)
                    Dim G As Graphics = Graphics.FromImage(Bmp)
                    Dim BgImg As Image = Panel1.BackgroundImage '余白
                    ' The old background is drawn offset by the panel's displacement, so after the
                    ' panel returns to PL/PT the margin image stays where it was on screen. The
                    ' old image is disposed only after it has been copied.
                    G.DrawImage(BgImg, Panel1.Left - PL - 0, Panel1.Top - PT + 0, BgImg.Width, BgImg.Height)
                    BgImg.Dispose()
                    G.Dispose()
                    Panel1.BackgroundImage = Bmp
                End If
                PT = 50 - (Picture1.Height - Me.ClientRectangle.Height + 50) / 2
                PL = 7 - (Picture1.Width - Me.ClientRectangle.Width - 7) / 2
                Panel1.Top = PT
                Panel1.Left = PL
                PictureBox1.Left = Me.Width / 2 - 80 - Panel1.Left : PictureBox1.Top = Me.Height - 60 - Panel1.Top
                PictureBox2.Left = Me.Width / 2 - 80 - Panel1.Left : PictureBox2.Top = Me.Height - 60 - Panel1.Top '地図座標
                Label17.Left = Me.Width - 200 - Label17.Width - Panel1.Left : Label17.Top = Me.Height - 50 - Panel1.Top
                Panel1.Refresh()
                Hyouji()
                GPSカーソル(MapSizX / 2, MapSizY / 2)
            End If

        Else
            If 現在位置表示ToolStripMenuItem.Checked Then
                ' A point outside the calculable range draws nothing.
                If Xg < xMa And Yg < yMa And Xg > XMi And Yg > YMi Then
                    GPSカーソル(xGA, yGA)
                End If
            End If
        End If

    End Sub

    Private Sub E0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles E0.Click
    End Sub


    ''' <summary>
    ''' Draws on Picture1 with CreateGraphics, so nothing is retained: Refresh clears the previous
    ''' marker first, and any later repaint clears these marks. An x of 0 skips the marker but still
    ''' draws the track.
    ''' </summary>
    Private Sub GPSカーソル(ByVal x As Single, ByVal y As Single)
        Dim S_Brush As SolidBrush
        Dim S_Paint As System.Drawing.Pen


        Dim GrPt(3) As System.Drawing.Point
        Dim GPx, GPy As Double
        Dim I As Integer
        Dim Ax As Graphics

        Ax = Picture1.CreateGraphics

        S_Brush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(12)))
        If x = 0 Then
        ElseIf GPSDt(5) <> 0 Then
            ' The arrow is rotated clockwise by GPSDt(5) degrees. At 0° the tip is 15 px above
            ' (x,y), the base corners are at (x±10, y+10) and the notch is at (x,y); at 90° the
            ' tip is at (x+15, y). A heading of exactly 0 takes the cross branch instead.
            GrPt(0) = New System.Drawing.Point(CInt(x), CInt(y))
            GrPt(1) = New System.Drawing.Point(CInt(x - (10) * Cos(GPSDt(5) / 180 * PI) - (10) * Sin(GPSDt(5) / 180 * PI)),
                   CInt(y + (10) * Cos(GPSDt(5) / 180 * PI) - (10) * Sin(GPSDt(5) / 180 * PI)))
            GrPt(2) = New System.Drawing.Point(CInt(x + (00) * Cos(GPSDt(5) / 180 * PI) + (15) * Sin(GPSDt(5) / 180 * PI)),
                   CInt(y - (15) * Cos(GPSDt(5) / 180 * PI) - (00) * Sin(GPSDt(5) / 180 * PI)))
            GrPt(3) = New System.Drawing.Point(CInt(x + (10) * Cos(GPSDt(5) / 180 * PI) - (10) * Sin(GPSDt(5) / 180 * PI)),
                   CInt(y + (10) * Cos(GPSDt(5) / 180 * PI) + (10) * Sin(GPSDt(5) / 180 * PI)))

            Picture1.Refresh()
            Ax.FillPolygon(S_Brush, GrPt)
        Else
            ' QBColor(12) is light red; the cross spans 20 px each way with a 2 px pen.
            S_Paint = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(QBColor(12)), 2)
            Picture1.Refresh()
            Ax.DrawLine(S_Paint, x + 10, y, x - 10, y)
            Ax.DrawLine(S_Paint, x, y - 10, x, y + 10)
            S_Paint.Dispose()
        End If

        If 軌跡を表示ToolStripMenuItem.Checked And Kiseki_N > 0 Then
            S_Paint = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(QBColor(12)), 1)
            ' Each track point is placed from the picture centre by its difference to GPx/GPy
            ' divided by the scale, with y flipped. GrPt(0) carries the previous point, so
            ' Kiseki_N = 3 draws three segments, from index 0 through 3.
            GPx = XE + D_Gps(0) : GPy = YN + D_Gps(1)
            GrPt(0) = New System.Drawing.Point(MapSizX / 2 - (GPx - Kiseki_XY(0, 0)) / Xpc, MapSizY / 2 + (GPy - Kiseki_XY(1, 0)) / Ypc)
            For I = 1 To Kiseki_N
                GrPt(2) = New System.Drawing.Point(MapSizX / 2 - (GPx - Kiseki_XY(0, I)) / Xpc, MapSizY / 2 + (GPy - Kiseki_XY(1, I)) / Ypc)
                Ax.DrawLine(S_Paint, GrPt(0).X, GrPt(0).Y, GrPt(2).X, GrPt(2).Y)
                GrPt(0) = GrPt(2)
            Next
            S_Paint.Dispose()
        End If
        S_Brush.Dispose()
        Ax.Dispose()

    End Sub

    ''' <summary>
    ''' When unchecked and T_Kanro.dat is non-empty, loads and shows the pipes; otherwise unchecks
    ''' and redraws the map. The legend is drawn every time.
    ''' </summary>
    Private Sub 地中管路ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 地中管路ToolStripMenuItem.Click
        Dim Pas As String
        If HiChk = 1 Then Pas = HiPas & "\" Else Pas = DefltPas & "\"
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then G_Open(SitenCx, "T_Kanro.dat")
        ' FileLen raises FileNotFoundException for a missing file, and an empty file takes the
        ' unchecking path.
        If 地中管路ToolStripMenuItem.Checked = False And FileLen(Pas & "T_Kanro.dat") > 0 Then
            地中管路ToolStripMenuItem.Checked = True
            FileOpen(56, Pas & "T_Kanro.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' The file holds the count first, then the arrays in the order read below; reading
            ' them in any other order would misalign every field.
            FileGet(56, k_HiDtn)
            ' k_HiDtn is the highest record index, and most arrays hold a fixed number of entries
            ' per record. For example, k_HiDtn = 2 means three records, 12 k_Dnxy entries and 30
            ' Siyou entries. FileGet fills each array to its full length, so these sizes decide
            ' how many bytes are read.
            ReDim k_Dnxy(k_HiDtn * 4 + 3), Fka(k_HiDtn * 2 + 1), Keik(k_HiDtn), Gdan(40 * k_HiDtn + 38), Kanshy(2 + 3 * k_HiDtn), KanKei(2 + 3 * k_HiDtn)
            ReDim KanN(3 + 4 * k_HiDtn), GiSyoyu(k_HiDtn), Siyou(9 + 10 * k_HiDtn)
            FileGet(56, k_Dnxy) : FileGet(56, Fka) : FileGet(56, Keik) : FileGet(56, GiSyoyu) : FileGet(56, Kanshy) : FileGet(56, KanKei) : FileGet(56, KanN) : FileGet(56, Siyou) : FileGet(56, Gdan)
            FileClose(56)

            管種登録()
            地中管路表示()
        Else
            地中管路ToolStripMenuItem.Checked = False
            JyusouHyouji()
        End If
        管路凡例表示()

    End Sub

    ''' <summary>
    ''' Fills Kdt(0) to Kdt(27) with 28 codes; lookups go by index, so reordering changes which code
    ''' each number means.
    ''' </summary>
    Sub 管種登録()
        Kdt(0) = "PLP" : Kdt(1) = "PLC" : Kdt(2) = "PGP" : Kdt(3) = "HVP"
        Kdt(4) = "FPP" : Kdt(5) = "SFP" : Kdt(6) = "FSP" : Kdt(7) = "FRP"
        Kdt(8) = "CHD" : Kdt(9) = "SGP" : Kdt(10) = "FLP" : Kdt(11) = "FDP"
        Kdt(12) = "PHP" : Kdt(13) = "PRP" : Kdt(14) = "TIP" : Kdt(15) = "CTR"
        Kdt(16) = "GTP" : Kdt(17) = "KLP" : Kdt(18) = "KLC" : Kdt(19) = "KVP"
        Kdt(20) = "KPP" : Kdt(21) = "KFP" : Kdt(22) = "KSP" : Kdt(23) = "KRP"
        Kdt(24) = "KHD" : Kdt(25) = "KSG" : Kdt(26) = "KFL" : Kdt(27) = "KDP"
    End Sub

    ''' <summary>
    ''' Pins the pipe label box. It either appends a K_No row with its position and the Line2
    ''' midpoint as anchor, then draws the label and leader, or updates an existing row and redraws
    ''' everything.
    ''' </summary>
    Private Sub PictureBox7_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.DoubleClick
        Dim R_Flag As Boolean, I As Short, Ax As Graphics, SPen As Pen, PLx, Kai As Short
        PictureBox7.Visible = False
        If K_NoN >= 0 Then '線と一体となる管路：移動線があるとき
            For I = 0 To K_NoN
                If K_No(0, I) = PictureBox7.Tag Then
                    R_Flag = True
                    Exit For
                End If
            Next
        End If
        If Not R_Flag Then
            K_NoN = I
            ReDim Preserve K_No(4, K_NoN)
            ' A K_No row holds the tag (positive for pipes, negated for manholes), the box's left
            ' and top, and the anchor x and y.
            K_No(0, K_NoN) = PictureBox7.Tag
            K_No(1, K_NoN) = PictureBox7.Left
            K_No(2, K_NoN) = PictureBox7.Top
            K_No(3, K_NoN) = (Line2.X1 + Line2.X2) / 2
            K_No(4, K_NoN) = (Line2.Y1 + Line2.Y2) / 2
        Else
            K_No(1, I) = PictureBox7.Left
            K_No(2, I) = PictureBox7.Top
            管路_MH再表示()
            Exit Sub
        End If
        Ax = AutoGraphics(Picture1)
        管路配置表示(Ax, PictureBox7.Left, PictureBox7.Top, PictureBox7.Tag)
        SPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(QBColor(8)), 1)
        ' Kai is 2 in enlarged mode, matching the doubled box sizes set in Check1_CheckedChanged.
        If Check1.Checked Then Kai = 2 Else Kai = 1
        ' The leader meets the box's lower edge at its right corner when the anchor lies more than
        ' 20 px right of the box's left edge, otherwise at its left corner.
        If (Line2.X1 + Line2.X2) / 2 - 20 > PictureBox7.Left Then
            PLx = PictureBox7.Left + 60 * Kai
        Else
            PLx = PictureBox7.Left
        End If
        Ax.DrawLine(SPen, CSng((Line2.X1 + Line2.X2) / 2), CSng((Line2.Y1 + Line2.Y2) / 2), PLx, PictureBox7.Top + 45 * Kai)
        Ax.DrawLine(SPen, PictureBox7.Left, PictureBox7.Top + 45 * Kai, PictureBox7.Left + 60 * Kai, PictureBox7.Top + 45 * Kai)
        Picture1.Refresh()

    End Sub
    ''' <summary>
    ''' Holds the grab point in box coordinates, set on left MouseDown and used by MouseMove.
    ''' </summary>
    Dim P7xy(1) As Short
    Private Sub PictureBox7_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PictureBox7.MouseDown
        ' MouseButtons.Left is &H100000 and Right is &H200000, so this division gives 1 and 2.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim I As Short

        If Button = 1 Then
            P7xy(0) = eventArgs.X
            P7xy(1) = eventArgs.Y
        End If
        If Button = 2 Then PictureBox7.Visible = False

        ' Pressing the box clears its K_No tag to 0 and redraws, detaching a pinned label.
        If K_NoN >= 0 Then '線と一体となる管路：移動線があるとき
            For I = 0 To K_NoN
                If K_No(0, I) = PictureBox7.Tag Then
                    K_No(0, I) = 0
                    管路_MH再表示()
                    Exit For
                End If
            Next
        End If

    End Sub

    Private Sub PictureBox7_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PictureBox7.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If Button = 1 Then
            ' Event coordinates are relative to the box, so moving the box by the cursor's offset
            ' from the grab point keeps that point under the cursor.
            PictureBox7.Top = PictureBox7.Top + (Y - P7xy(1))
            PictureBox7.Left = PictureBox7.Left + (X - P7xy(0))
        End If
    End Sub

    ''' <summary>
    ''' Switches enlarged mode (Sizu 12 or 11), doubling or halving the label boxes and hiding
    ''' PictureBox7. Unchecking restores the view saved at the last check, so it relies on a check
    ''' having happened first.
    ''' </summary>
    Private Sub Check1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged
        Static SvXE, SvYN, SvYpc, SvXpc As Single

        If Check1.Checked Then
            If Shape2.Visible = False Then
                ' xPo, yPo are set to the client centre in panel coordinates only when Shape2 was
                ' hidden.
                xPo = Me.ClientRectangle.Width / 2 - Panel1.Left
                yPo = Me.ClientRectangle.Height / 2 - Panel1.Top
            End If
            Shape2.Visible = True
            Picture1.Refresh()
            CasolV(12)
            Command1.Enabled = True
            Sizu = 12
            SvXE = XE
            SvYN = YN
            SvYpc = Ypc
            SvXpc = Xpc
            PictureBox7.Width = 124 * 1
            PictureBox7.Height = 194 * 1
            PictureBox8.Width = 120
            PictureBox8.Height = 20 * 4 * 1
        Else
            Shape2.Visible = False
            Picture1.BackgroundImage = Nothing
            Picture1.Refresh()
            MapSiz = 11
            Sizu = 11
            XE = SvXE
            YN = SvYN
            Ypc = SvYpc
            Xpc = SvXpc
            JyusouHyouji()
            PictureBox7.Width = 62 * 1
            PictureBox7.Height = 97 * 1
            PictureBox8.Width = 60
            PictureBox8.Height = 20 * 2 * 1
        End If
        PictureBox7.Visible = False
    End Sub



    ''' <summary>
    ''' Loads MH_HH.dat into MH and shows the manholes when unchecked; otherwise unchecks, redraws,
    ''' and disables number display.
    ''' </summary>
    Private Sub マンホールハンドホールToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles マンホールハンドホールToolStripMenuItem.Click
        Dim Pas As String
        If マンホールハンドホールToolStripMenuItem.Checked = False Then
            マンホールハンドホールToolStripMenuItem.Checked = True
            If HiChk = 1 Then Pas = HiPas & "\" Else Pas = DefltPas & "\"
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then G_Open(SitenCx, "MH_HH.dat")
            FileOpen(56, Pas & "MH_HH.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' Records are 22 bytes each (MHHH). A 220-byte file gives 10 records and MHn = 9; an
            ' empty file gives MHn = -1 and an empty MH.
            MHn = FileLen(Pas & "MH_HH.dat") / 22 - 1
            ReDim MH(MHn)
            FileGet(56, MH)
            FileClose(56)
            マンホール表示()
            No表示ToolStripMenuItem.Enabled = True
        Else
            マンホールハンドホールToolStripMenuItem.Checked = False
            JyusouHyouji()
            No表示ToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub No表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles No表示ToolStripMenuItem.Click
        If No表示ToolStripMenuItem.Checked = False Then
            No表示ToolStripMenuItem.Checked = True
            マンホール表示()
        Else
            No表示ToolStripMenuItem.Checked = False
            JyusouHyouji()
        End If
    End Sub

    ''' <summary>
    ''' Works like PictureBox7_DoubleClick but stores the manhole tag negated, so manhole rows never
    ''' match pipe tags.
    ''' </summary>
    Private Sub PictureBox8_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.DoubleClick
        Dim Sn As Short, PLx, Poy As Short, Kai As Short
        Dim bb As Boolean, I As Short, Ax As Graphics, SPen As Pen
        PictureBox8.Visible = False
        If K_NoN >= 0 Then '線と一体となる管路：移動線があるとき
            For I = 0 To K_NoN
                If K_No(0, I) = Val(PictureBox8.Tag) * -1 Then
                    bb = True : Exit For
                End If
            Next
        End If
        If bb = False Then
            K_NoN = I
            ReDim Preserve K_No(4, K_NoN)
            K_No(0, K_NoN) = -PictureBox8.Tag
            K_No(1, K_NoN) = PictureBox8.Left
            K_No(2, K_NoN) = PictureBox8.Top
            K_No(3, K_NoN) = (Line2.X1 + Line2.X2) / 2
            K_No(4, K_NoN) = (Line2.Y1 + Line2.Y2) / 2
        Else
            K_No(1, I) = PictureBox8.Left
            K_No(2, I) = PictureBox8.Top
            管路_MH再表示()
            Exit Sub
        End If
        ' Sn and Poy are the pixel position of the manhole point shifted by fixed map-unit
        ' offsets, using the current Xmin, YMax, Xpc and Ypc.
        Sn = (MH(PictureBox8.Tag).X + 142 - Xmin) / Xpc
        Poy = (YMax - MH(PictureBox8.Tag).Y - 42) / Ypc
        Ax = AutoGraphics(Picture1)
        マンホール情報表示(Ax, PictureBox8.Left, PictureBox8.Top, PictureBox8.Tag)
        SPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(QBColor(8)), 1)
        If Check1.Checked Then Kai = 2 Else Kai = 1
        If Sn - 20 > PictureBox8.Left Then
            PLx = PictureBox8.Left + 60 * Kai
        Else
            PLx = PictureBox8.Left
        End If
        ' The leader meets the box 11*Kai px below its top, followed by an underline across its
        ' 60*Kai width.
        Ax.DrawLine(SPen, Sn, Poy, PLx, PictureBox8.Top + 11 * Kai)
        Ax.DrawLine(SPen, PictureBox8.Left, PictureBox8.Top + 11 * Kai, PictureBox8.Left + 60 * Kai, PictureBox8.Top + 11 * Kai)
        Picture1.Refresh()
    End Sub

End Class
