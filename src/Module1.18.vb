' Draws manhole and handhole markers from the MH array onto Form2's map picture and keeps the list
' of drawn indices in HiMH, and draws a three-line size label for one entry. It also holds small
' helpers: a file-open probe, a fill for Picture3, compass-sector binning of an angle, mapping the
' default path to a server index, formatting stamps and seconds, and looking up a colour name in
' the T_Col/T_Str tables. The structures here are the record shapes used by that data.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices


Partial Module Module1

#Region "DataType"
    Structure Shape
        Dim Visible As Boolean
        Dim Top As Short
        Dim Left As Short
        Dim Width As Short
        Dim Height As Short
    End Structure
    Structure Line
        Dim Visible As Boolean
        Dim X1 As Short
        Dim X2 As Short
        Dim Y1 As Short
        Dim Y2 As Short
    End Structure
    Structure Fusen
        Dim x As Single
        Dim y As Single
        Dim Msg As String
        Dim URL As String
    End Structure
    Structure KozURL
        Dim X0 As Single
        Dim X1 As Single
        Dim Y0 As Single
        Dim Y1 As Single
        ''' <summary>
        ''' VBFixedString fixes the string at 104 characters, so the record keeps a constant size
        ''' when written or read with FileGet/FilePut.
        ''' </summary>
        <VBFixedString(104)> Dim URL As String
        Dim X As Single
        Dim Y As Single
    End Structure
    Structure PotoURL
        Dim x As Single
        Dim y As Single
        <VBFixedString(120)> Dim URL As String
    End Structure
    Structure Ads
        Dim SelText As String
        Dim Taitol As String
        Dim Yomi As String
        Dim Ad_X As Single
        Dim Ad_Y As Single
    End Structure

    ''' <summary>
    ''' The drawing code reads every field: No's sign picks the "MH-" or "HH-" prefix, GiSyoyu's low
    ''' and high nibbles pick the colour, L, W and R (degrees, 0–255 as a Byte) shape the rotated
    ''' outline, and D, L, W and H are shown divided by 100.
    ''' </summary>
    Structure MHHH
        Dim X As Single
        Dim Y As Single
        Dim No As Integer
        Dim GiSyoyu As Byte
        Dim D As Short
        Dim L As Short
        Dim W As Short
        Dim H As Short
        Dim R As Byte
    End Structure
    Structure EDtType
        Dim X As Single
        Dim Y As Single
        Dim Syu As Byte
        Dim Setu As Byte
        Dim Kubn As Byte
        Dim R0 As Short
        Dim R1 As Short
    End Structure

    ''' <summary>
    ''' The Str types wrap a single fixed-length string so it can be stored as an array element or a
    ''' record field of constant width.
    ''' </summary>
    Public Structure Str4
        <VBFixedString(4)> Public S4 As String
    End Structure

    Structure Str20
        <VBFixedString(20)> Dim DT As String
    End Structure

    Structure Str40
        <VBFixedString(40)> Dim DT As String
    End Structure
    Structure Str64
        <VBFixedString(64)> Dim S64 As String
    End Structure
    Structure DJI
        Public x As Single
        Public y As Single
        Public T As DateTime
        Public S As Short
        Public H As Short
    End Structure
#End Region

#Region "Map gazou"
#End Region

#Region "Manhole Lain"
    Public Sub マンホール表示()


        ' Any statement that raises an error is skipped and the loop carries on, so one bad record
        ' does not stop the redraw.
        On Error Resume Next

        Dim NNN As System.Drawing.Font
        Dim Ct As Object
        Dim SaX, SaY As Short   'Old,Now index pt
        Dim Pt(1) As Short
        Dim Skl(1) As Short
        Dim CP1, CP2 As Point  'corner 1 2 Pt
        Dim Bx0, by0, BX_1, BY_1 As Single  'Browse window Max,Min
        Dim BC, BCn, BCx, BCXn As Short
        Dim Jyoj As Object
        Dim M_No As Integer
        Dim Nemei As String
        Dim MHn10 As Integer
        Dim Cl As Integer
        Dim Pc1 As Graphics
        Dim Polygon(1) As Single
        Dim Polygon1(1) As Single
        ' With the menu item off or a map scale below 7, the hit list is emptied and HiMHn is set
        ' to -1, so later lookups see no drawn markers.
        If ((Form2.マンホールハンドホールToolStripMenuItem.Checked = False) Or (MapSiz < 7)) Then
            ReDim HiMH(0)
            HiMHn = -1
            Exit Sub
        End If
        NNN = New System.Drawing.Font("ＭＳ Ｐゴシック", 9, System.Drawing.FontStyle.Regular,
                                                 System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Form2.Cursor = Cursors.WaitCursor

        ' The candidate window is the visible map widened by 100 pixels on each side, plus 0.005
        ' in map units, so markers just off screen still get recorded in HiMH.
        Bx0 = XE + (MapSizX + 200) / 2 * Xpc + 0.005
        BX_1 = XE - (MapSizX + 200) / 2 * Xpc - 0.005
        by0 = YN + (MapSizY + 200) / 2 * Ypc + 0.005
        BY_1 = YN - (MapSizY + 200) / 2 * Ypc - 0.005

        ' YMax and Xmin are not declared locally, so these assignments update module-level values
        ' that set the screen origin.
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc
        HiMHn = -1
        Dim Acol As Integer = -1

        MHn10 = Len(Form2.Text2.Text) '画面表示名称

        Pc1 = Form2.AutoGraphics(Form2.Picture1)
        Dim m_brush2 As System.Drawing.SolidBrush
        m_brush2 = New System.Drawing.SolidBrush(System.Drawing.Color.Black)

        Skl(0) = Val(Form2.TextBox7.Text) - 1900
        Skl(1) = Val(Form2.TextBox8.Text) - 1900
        If (Skl(0) < 0) Then Skl(0) = 0
        If (Skl(1) < 0) Then Skl(1) = 0
        BC = 0
        BCn = 0
        BCx = 1
        K_NoN = -1
        Dim m_pen As Pen
        For M_No = 0 To MHn ' Basicsize

            ' The same +142 and +42 offsets are applied to X and Y both in this bounds test and in
            ' the screen conversion below.
            If ((MH(M_No).X + 142 < Bx0) And (MH(M_No).Y + 42 < by0) And (MH(M_No).X + 142 > BX_1) And (MH(M_No).Y + 42 > BY_1)) Then

                SaX = (MH(M_No).X + 142 - Xmin) / Xpc
                ' Screen Y grows downward, so it is measured from the top edge YMax rather than
                ' from Xmin's counterpart.
                SaY = (YMax - MH(M_No).Y - 42) / Ypc

                Cl = QBColor(7)
                ' The low nibble of GiSyoyu is checked first; only when it matches none of 1, 2,
                ' 5, 6, 7 or 8 does the high nibble choose 1 or 2, and anything else stays
                ' QBColor(7).
                If ((MH(M_No).GiSyoyu Mod 16) = 1) Then
                    Cl = QBColor(12)
                ElseIf ((MH(M_No).GiSyoyu Mod 16) = 2) Then
                    Cl = QBColor(9)
                ElseIf ((MH(M_No).GiSyoyu Mod 16) = 6) Then
                    Cl = QBColor(11)
                ElseIf ((MH(M_No).GiSyoyu Mod 16) = 7) Then
                    Cl = QBColor(0)
                ElseIf ((MH(M_No).GiSyoyu Mod 16) = 5) Then
                    Cl = QBColor(13)
                ElseIf ((MH(M_No).GiSyoyu Mod 16) = 8) Then
                    Cl = QBColor(10)
                ElseIf ((MH(M_No).GiSyoyu \ 16) = 1) Then
                    Cl = RGB(252, 150, 0)   '府県道
                ElseIf ((MH(M_No).GiSyoyu \ 16) = 2) Then
                    Cl = RGB(252, 150, 254) '市町村
                End If

                ' A marker that lands exactly on pixel (0,0) is not drawn but is still added to
                ' HiMH below.
                If ((SaX <> 0) Or (SaY <> 0)) Then
                    Dim 色 = System.Drawing.ColorTranslator.FromOle(Cl)
                    m_pen = New System.Drawing.Pen(色, BCx)

                    ' At scale 11 and above each marker is a rotated rectangle; below that it is a
                    ' fixed 8×8 pixel square centred on the point.
                    If (MapSiz >= 11) Then
                        ' Each branch builds two half-diagonal vectors of the L×W box rotated by R
                        ' degrees, with the longer side along the cosine term; L and W are divided
                        ' by 100 first.
                        If (MH(M_No).L < MH(M_No).W) Then
                            Polygon(0) = ((MH(M_No).W * Math.Cos(MH(M_No).R * Math.PI / 180) / 2 + MH(M_No).L * Math.Sin(MH(M_No).R * Math.PI / 180) / 2) / 100)
                            Polygon1(0) = ((MH(M_No).L * Math.Cos(MH(M_No).R * Math.PI / 180) / 2 - MH(M_No).W * Math.Sin(MH(M_No).R * Math.PI / 180) / 2) / 100)
                            Polygon(1) = ((-MH(M_No).W * Math.Cos(MH(M_No).R * Math.PI / 180) / 2 + MH(M_No).L * Math.Sin(MH(M_No).R * Math.PI / 180) / 2) / 100)
                            Polygon1(1) = ((MH(M_No).L * Math.Cos(MH(M_No).R * Math.PI / 180) / 2 + MH(M_No).W * Math.Sin(MH(M_No).R * Math.PI / 180) / 2) / 100)
                        Else
                            Polygon(0) = ((MH(M_No).L * Math.Cos(MH(M_No).R * Math.PI / 180) / 2 + MH(M_No).W * Math.Sin(MH(M_No).R * Math.PI / 180) / 2) / 100)
                            Polygon1(0) = ((MH(M_No).W * Math.Cos(MH(M_No).R * Math.PI / 180) / 2 - MH(M_No).L * Math.Sin(MH(M_No).R * Math.PI / 180) / 2) / 100)
                            Polygon(1) = ((-MH(M_No).L * Math.Cos(MH(M_No).R * Math.PI / 180) / 2 + MH(M_No).W * Math.Sin(MH(M_No).R * Math.PI / 180) / 2) / 100)
                            Polygon1(1) = ((MH(M_No).W * Math.Cos(MH(M_No).R * Math.PI / 180) / 2 + MH(M_No).L * Math.Sin(MH(M_No).R * Math.PI / 180) / 2) / 100)
                        End If
                        Dim CP(3) As Point
                        ' The four corners are the centre plus and minus each half-diagonal, with
                        ' the map offset divided by Xpc·81000 and Ypc·111000 to turn it into
                        ' pixels.
                        CP(0) = New Point(SaX + Polygon(0) / (Xpc * 81000), SaY + Polygon1(0) / (Ypc * 111000))
                        CP(1) = New Point(SaX + Polygon(1) / (Xpc * 81000), SaY + Polygon1(1) / (Ypc * 111000))
                        CP(2) = New Point(SaX - Polygon(0) / (Xpc * 81000), SaY - Polygon1(0) / (Ypc * 111000))
                        CP(3) = New Point(SaX - Polygon(1) / (Xpc * 81000), SaY - Polygon1(1) / (Ypc * 111000))
                        Pc1.DrawPolygon(m_pen, CP)
                    Else
                        Pc1.DrawRectangle(m_pen, SaX - 4, SaY - 4, 8, 8)

                    End If
                    m_pen.Dispose()
                End If
                HiMHn = HiMHn + 1
                ' HiMH grows in steps of 1000 slots: the first hit sets Acol to 1000 (indices
                ' 0–1000), and index 1001 raises it to 2001, so ReDim Preserve is rarely called.
                If (HiMHn > Acol) Then
                    Acol = HiMHn + 100 * 10
                    ReDim Preserve HiMH(Acol)
                End If
                HiMH(HiMHn) = M_No

                If (Form2.No表示ToolStripMenuItem.Checked = True) Then
                    ' A negative No is shown as "MH-" with its absolute value, so No = -12 gives
                    ' "MH-12", while 12 gives "HH-12".
                    If (MH(M_No).No < 0) Then
                        Nemei = "MH-" & Math.Abs(MH(M_No).No)
                    Else
                        Nemei = "HH-" & MH(M_No).No
                    End If
                    Pc1.DrawString(Nemei, NNN, m_brush2, SaX + 4, SaY)
                End If
            End If

        Next M_No
        Pc1.Dispose()
        NNN.Dispose()
        m_brush2.Dispose()
        BCx = 0
        Form2.Picture1.Refresh()
        Form2.Cursor = Cursors.Default
    End Sub

    '================MH CH JIROSENAYA-Ookii-Tyuu-③ Sita Board MAHINGU
    Public Sub マンホール情報表示(ByVal GR As Graphics, ByVal SX As Short, ByVal SY As Short, ByVal N As Integer)

        Dim OutLine As System.Drawing.Font
        Dim Kak As Byte
        Dim str As String
        Dim m_b As System.Drawing.SolidBrush
        ' With Check1 ticked, Kak = 2 doubles the font size, the margin and the 10-point line
        ' spacing, so the three rows sit at offsets 4, 24 and 44 instead of 2, 12 and 22.
        If Form2.Check1.Checked = True Then
            Kak = 2
        Else
            Kak = 1
        End If
        OutLine = New Font("ＭＳ Ｐゴシック", 8 * Kak, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        m_b = New SolidBrush(ColorTranslator.FromOle(QBColor(0)))
        If (MH(N).No < 0) Then
            str = "MH-" & Math.Abs(MH(N).No)
        Else
            str = "HH-" & MH(N).No
        End If
        GR.DrawString(str, OutLine, m_b, 2 * Kak + SX, 2 * Kak + SY)
        ' D, L, W and H are stored in hundredths, so D = 150 is shown as 1.5.
        str = "D:" & Format(MH(N).D / 100, "0.0x") & "L:" & Format(MH(N).L / 100, "0.0")
        GR.DrawString(str, OutLine, m_b, 2 * Kak + SX, 12 * Kak + SY)
        str = "W:" & Format(MH(N).W / 100, "0.0x") & "H:" & Format(MH(N).H / 100, "0.0")
        GR.DrawString(str, OutLine, m_b, 2 * Kak + SX, 22 * Kak + SY)
        OutLine.Dispose()
        m_b.Dispose()
        Exit Sub
    End Sub
#End Region

#Region "KakMKix"
    ''' <summary>
    ''' Opening with FileShare.None means a file held open elsewhere raises an IOException and reads
    ''' as not found; other exception types are not caught and reach the caller.
    ''' </summary>
    Private Function IsFileFound(ByVal path As String) As Boolean
        Dim fs As FileStream = Nothing

        Try
            fs = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.None)

        Catch ex As FileNotFoundException
            Return False
        Catch ex As IOException
            Return False
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return True
    End Function
#End Region

#Region "Mizu"
    Public Sub Pic3_BW(ByVal C As Short)

        Dim g As Graphics = Form2.AutoGraphics(Form2.Picture3)

        ''''Left Bottom White

        Dim rectBG As Rectangle
        rectBG.X = 0
        rectBG.Y = 0
        rectBG.Width = Form2.Picture3.Width
        rectBG.Height = Form2.Picture3.Height
        ' QBColor accepts only 0–15, so C must be in that range.
        Dim mBrush1 As New System.Drawing.SolidBrush(ColorTranslator.FromOle(QBColor(C)))
        g.FillRectangle(mBrush1, rectBG)
        mBrush1.Dispose()
        g.Dispose()

    End Sub
#End Region
#Region "16filter"
    ''' <summary>
    ''' Adding 360 keeps negative angles positive, and the half-sector offset of 11.25° centres each
    ''' 22.5° sector on its heading: R = 0 gives Int(16.5) Mod 16 = 0, and R = 20 gives Int(17.39)
    ''' Mod 16 = 1.
    ''' </summary>
    Public Function H16(ByVal R As Single) As Byte
        H16 = (Int(((R + 360) + 11.25) * 16 / 360)) Mod 16
    End Function
    ''' <summary>
    ''' Same binning with 32 sectors of 11.25° and a 5.625° offset: R = 0 gives Int(32.5) Mod 32 =
    ''' 0.
    ''' </summary>
    Public Function H32(ByVal R As Single) As Byte
        H32 = (Int(((R + 360) + 5.625) * 32 / 360)) Mod 32
    End Function
#End Region

#Region "36SV with NSDIC"
    ''' <summary>
    ''' Returns the index of the first server prefix found in DefltPas, or 2 if none matches; for
    ''' the last entry the index comes from SVNo − 1, and only when SVNo is above zero.
    ''' </summary>
    Public Function S36Cx() As Byte
        Dim I As Integer
        I = 2
        If InStr(DefltPas, "\\172.17.7.91") > 0 Then
            I = 0
        ElseIf InStr(DefltPas, "\\172.17.44.91") > 0 Then
            I = 1
        ElseIf InStr(DefltPas, "\\172.18.245.95") > 0 Then
            I = 2
        ElseIf InStr(DefltPas, "\\172.18.46.18") > 0 Then
            I = 3
        ElseIf InStr(DefltPas, "\\172.18.1.95") > 0 Then
            I = 4
        ElseIf InStr(DefltPas, "\\172.19.4.91") > 0 Then
            I = 5
        ElseIf InStr(DefltPas, "\\172.19.45.91") > 0 Then
            I = 6
        ElseIf InStr(DefltPas, "\\172.20.4.91") > 0 Then
            I = 7
        ElseIf InStr(DefltPas, "\\172.20.54.91") > 0 Then
            I = 8
        ElseIf InStr(DefltPas, "\\172.21.1.92") > 0 Then
            I = 9
        ElseIf InStr(DefltPas, "\\fileserver.corp.example") > 0 And SVNo > 0 Then
            I = SVNo - 1
        End If
        S36Cx = I
    End Function

    ''' <summary>
    ''' StDt must contain at least two underscores: the second field supplies YYYYMMDD, which
    ''' becomes YYYY/MM/DD, and when Sh is non-zero the third field's hhmmss is appended as
    ''' hh:mm:ss.
    ''' </summary>
    Public Function S36Day(ByVal StDt As String, ByVal Sh As Byte) As String
        Dim S1() As String
        S1 = Split(StDt, "_")
        S36Day = Mid(S1(1), 1, 4) & "/" & Mid(S1(1), 5, 2) & "/" & Mid(S1(1), 7, 2)
        If Sh = 0 Then Exit Function
        S36Day = S36Day & " " & Mid(S1(2), 1, 2) & ":" & Mid(S1(2), 3, 2) & ":" & Mid(S1(2), 5, 2)
    End Function

    ''' <summary>
    ''' Splits seconds into minutes and seconds without zero padding, so 125 gives "2:5".
    ''' </summary>
    Public Function Rec_Tim(ByVal S As Short) As String
        Dim S1 As Short
        S1 = S \ 60
        S = S Mod 60
        Rec_Tim = S1 & ":" & S
    End Function
    Public Function T_CilorCx(ByVal CNo As Integer) As String

        Dim T As Short                               'Index;
        Dim S As Short                               'sclol;;

        Dim tIro As Integer                          'Cilor
        Dim tIRGB As Byte, tIG As Byte, tIB As Byte

        ' For CNo of zero or below the function returns Nothing, as it does when no table entry
        ' matches.
        If CNo <= 0 Then Exit Function

        ' CNo is split into its top, middle and low bytes so each channel can be compared
        ' separately.
        tIRGB = CNo \ &H10000
        tIG = (CNo Mod &H10000) \ &H100
        tIB = CNo Mod &H100

        ' This bisection assumes T_Col is sorted ascending: it starts at T_N/2 and moves by T_N/4,
        ' T_N/8 and so on for 11 steps, so with T_N = 1000 it goes 500, 750 or 250, and so on.
        S = Int(T_N / 2)
        For T = 0 To 10
            If T_Col(S) < CNo Then
                S = S + Int(T_N / 2 ^ (T + 2))
            Else
                S = S - Int(T_N / 2 ^ (T + 2))
            End If
        Next

        ' If the landing entry is already above CNo the scan restarts from 0; otherwise it backs
        ' up 50 entries to absorb the bisection's rounding.
        If T_Col(S) > CNo Then
            S = 0
        Else
            S = S - 50
        End If
        If S <= 0 Then S = 0

        ' The linear scan returns the first name whose colour equals CNo exactly or lies within ±1
        ' on all three byte channels.
        For T = S To T_N
            If T_Col(T) = CNo Then
                T_CilorCx = T_Str(T)
                Exit Function
            ElseIf Math.Abs(tIRGB - T_Col(T) \ &H10000) <= 1 Then

                If Math.Abs(tIG - ((T_Col(T) Mod &H10000) \ &H100)) <= 1 Then

                    If Math.Abs(tIB - T_Col(T) Mod &H100) <= 1 Then
                        T_CilorCx = T_Str(T)
                        Exit Function
                    End If

                End If
            End If
        Next T

    End Function
#End Region

End Module
