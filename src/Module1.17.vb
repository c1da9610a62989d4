' Turns a packed integer code into a tab-separated text label, fetches data files from a remote
' folder into a local teiden cache, and draws underground conduit information with GDI+. Downloads
' take one of three routes: a byte fetch written with FileOpen/FilePut, an external program or
' curl started through Shell, or a direct DownloadFile into MyDir. The first two skip work when
' CommandL holds "F", the cached file exists and the Form2 停電情報読み込み box is cleared. The map drawer
' converts k_Dnxy endpoints to Picture1 pixels around XE/YN and records drawn segments in k_HiWnP,
' while the cross-section drawer and the legend share one colour and symbol scheme.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D


Partial Module Module1
	'==
	Public Function WCP_Dbak(ByVal I As Integer) As String
		Dim Ty As Byte
		Dim Sy As Short
		Dim CPKBN As Byte
		Dim cp As String
		Dim sp As String
		Dim Cpn As Long
		
		Ty = I Mod 2
		Sy = (I Mod 12) \ 2 - 1
		If I < 12 Then
			CPKBN = 15
		Else
			CPKBN = (I \ 12) - 1
		End If

        If Ty = 0 Then cp = "本" Else cp = "支"

        Select Case CPKBN
            Case 0
                sp = "W"
            Case 1
                sp = "O"
            Case 2
                sp = "A"
            Case 3
                sp = "B"
            Case 4
                sp = "C"
            Case 5
                sp = "L"
            Case 6
                sp = "M"
            Case 7
                sp = "N"
            Case 8
                sp = "D"
            Case 9
                sp = "他CP"
            Case 10
                sp = "複合"
            Case 11
                sp = "パンザ"
            Case 12
                sp = "注入丸太"
            Case 13
                sp = "鉄柱"
            Case 14
                sp = "鉄塔"
            Case 16
                sp = "S"
            Case Else
                sp = "?"
        End Select
        ' Only the low five bits of WCPL(I) are used, so the number after the hyphen is 0 to 31.
        Cpn = WCPL(I) Mod 32
        sp = sp & "-" & Cpn
        cp = cp & vbTab & sp

		sp = ""
		Select Case (Sy)
			Case 0
				sp = "配電"
			Case 1
				sp = "送電"
			Case 2
				sp = "当社他"
			Case 3
				sp = "NTT"
			Case 4
				sp = "他社他"
		End Select
		cp = cp & vbTab & sp
		
		sp = ""
		' For non-negative WCPL values this gives -1 to 6; -1 and 3 print "--", while 4 to 6 match
		' no Case and leave the last field empty.
		Select Case (((WCPL(I) Mod 256) \ 32) - 1)
			Case 0
				sp = "HC"
			Case 1
				sp = "NK"
			Case 2
				sp = "DP"
			Case -1
				sp = "--"
			Case 3
				sp = "--"
		End Select
		WCP_Dbak = cp & vbTab & sp
	End Function
	
	
	''' <summary>
	''' S above zero selects subfolder S-1 on both the remote and cache side; with S zero any "/" in
	''' F becomes "\" locally so nested remote paths map to local subfolders.
	''' </summary>
	Sub G_Open(ByVal S As Short, ByVal F As String)
        Dim Bufms As Byte()

		Dim iと As String
		Dim iぱ As String
		
		iと = "https://files.example/teiden/"
		iぱ = MyDir & "\teiden\"        'キャッシュ用フォルダ
		If S > 0 Then
			iと = iと & CStr(S - 1) & "/" & F
			iぱ = iぱ & CStr(S - 1) & "\" & F
		Else
			If InStr(F, "/") > 0 Then
				iぱ = iぱ & Replace(F, "/", "\")
				iと = iと & F
			Else
				iと = iと & F
				iぱ = iぱ & F
			End If
		End If
		If Dir(iぱ, vbNormal) <> "" Then
			' A cached copy is reused only in this combination; TKJ2_600.dat never takes this exit
			' and is fetched again on every call.
			If InStr(CommandL, "F") > 0 And (Dir(iぱ, vbNormal) <> "") And (Form2.停電情報読み込み.Checked = False) And F <> "TKJ2_600.dat" Then
				Exit Sub
			End If
		End If
		' Creates the file's parent folder when missing so FileOpen below has somewhere to write.
		If Dir(Mid(iぱ, 1, InStrRev(iぱ, "\") - 1), vbDirectory) = "" Then MkDir(Mid(iぱ, 1, InStrRev(iぱ, "\")))
		Bufms = GetWebFile(iと)
        ' Nothing is written unless the fetch returned at least two bytes, so a failed or empty
        ' fetch leaves any older cached copy in place.
        If UBound(Bufms) > 0 Then
            ' The old file is deleted first because Binary mode writes over an existing file from
            ' its start and would keep any longer tail of the previous contents.
            If Dir(iぱ, vbNormal) <> "" Then Kill(iぱ)
            ' File number 56 is fixed, so this must not run while another routine holds that
            ' number open.
            FileOpen(56, iぱ, OpenMode.Binary, OpenAccess.Write)
            FilePut(56, Bufms)
            FileClose(56)
        End If
    End Sub

    ''' <summary>
    ''' Same cache layout as G_Open, but the copy is made by an external process: MDS.exe in the
    ''' application folder when MDS1 is set, otherwise curl. Shell waits at most 5000 ms, after
    ''' which this routine returns whether or not the process has finished.
    ''' </summary>
    Sub B_Open(ByVal S As Short, ByVal F As String)

        Dim iと As String
        Dim iぱ As String

        iと = "https://files.example/teiden/"
        iぱ = MyDir & "\teiden\"        'キャッシュ用フォルダ
        If S > 0 Then
            iと = iと & CStr(S - 1) & "/"
            iぱ = iぱ & CStr(S - 1) & "\"
        End If

        If InStr(CommandL, "F") > 0 And (Dir(iぱ & F, vbNormal) <> "") And (Form2.停電情報読み込み.Checked = False) Then
            Exit Sub
        End If
        ' The folder created here is the cache root or subfolder S-1, not a folder taken from F,
        ' so F should not contain a path.
        If Dir(Mid(iぱ, 1, Len(iぱ) - 1), vbDirectory) = "" Then MkDir(iぱ)

        If MDS1 Then
            Shell(My.Application.Info.DirectoryPath & "\MDS.exe " & iと & F & " " & iぱ & F, vbMinimizedNoFocus, True, 5000)
        Else
            If ProxyN = "" Then
                Shell("curl -o """ & iぱ & F & """ " & iと & F, vbHide, True, 5000)
            Else
                ' ProxyN is appended right after the closing quote, so it must begin with its own
                ' space and curl option; -k is passed only on this proxied path.
                Shell("curl """ & iと & F & """ -k -o """ & iぱ & F & """" & ProxyN, vbHide, True, 5000)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Saves url straight into MyDir rather than the teiden cache; a WebException is swallowed and
    ''' the routine ends, while other exception types reach the caller.
    ''' </summary>
    Sub F_Open(url As String, ByVal F As String)
        If InStr(CommandL, "F") > 0 And (Dir(MyDir & "\teiden\" & F, vbNormal) <> "") Then
            Exit Sub
        End If
        Try
            'Googleドライブ利用
            Nwc.DownloadFile(url, MyDir & "\" & F)
        Catch ex As System.Net.WebException
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Draws each conduit segment whose start lies near the visible map onto Picture1, coloured by
    ''' its GiSyoyu code, and at MapSiz above 5 marks both ends and records it in k_HiWnP. On Error
    ''' Resume Next makes any failing statement be skipped while the loop carries on.
    ''' </summary>
    Public Sub 地中管路表示()
        On Error Resume Next
        Dim j As Integer, I As Integer
        Dim fr, Yx, MaxX, MaxY As Single
        Dim Xp(1) As Short
        Dim kX(1) As Single, Yz(1) As Single, Hjs(1) As Integer
        Dim K_Ky As Integer

        Dim g_H As Integer
        Dim K_X, K_Y, K_X1, K_Y1, X1, Y1, X2, Y2 As Short
        Dim X3, Y3, X4, Y4 As Short
        Dim Iro As System.Drawing.Color
        Dim Dt As Integer
        Dim K_FC As Short
        Dim K_WFC As Integer
        Dim Gmn As Integer
        Dim Pen As System.Drawing.Pen
        Dim MyGraphics As System.Drawing.Graphics
        Dim MyBrush As System.Drawing.SolidBrush
        Dim Rec As Rectangle

		' This early exit clears HiWnP and HiWN, while the drawing path below fills k_HiWnP and
		' k_HiWN instead.
		If (Form2.地中管路ToolStripMenuItem.Checked = False) Or (MapSiz < 0) Then
			ReDim HiWnP(2, 0)
			HiWN = -1
			Exit Sub
		End If

        Form2.Cursor = Cursors.WaitCursor

        ' The culling window is the visible map widened by 100 pixels per side, converted to map
        ' units through Xpc and Ypc, plus 0.005 of slack; YMax and Xmin are the unwidened top-left
        ' corner used as the pixel origin.
        MaxX = XE + (MapSizX + 200) / 2 * Xpc + 0.005
        fr = XE - (MapSizX + 200) / 2 * Xpc - 0.005
        Yx = YN + (MapSizY + 200) / 2 * Ypc + 0.005
        MaxY = YN - (MapSizY + 200) / 2 * Ypc - 0.005
		YMax = YN + MapSizY / 2 * Ypc
		Xmin = XE - MapSizX / 2 * Xpc

        ' k_HiWN is the last filled index of k_HiWnP (-1 for none) and Gmn its current upper
        ' bound.
        k_HiWN = -1
        Gmn = -1

        Dt = Len(Form2.Text2.Text)
        MyGraphics = Form2.AutoGraphics(Form2.Picture1)
        Xp(0) = Val(Form2.TextBox7.Text) - 1900
        Xp(1) = Val(Form2.TextBox8.Text) - 1900
        If Xp(0) < 0 Then Xp(0) = 0
        If Xp(1) < 0 Then Xp(1) = 0
        K_Ky = 0
        K_FC = 0
        K_WFC = 2
        K_NoN = -1

        For I = 0 To k_HiDtn
            ' k_Dnxy holds four values per segment: start X, start Y, end X, end Y. Only the start
            ' point is tested, so a segment whose start lies outside is skipped even if its end is
            ' visible.
            If ((k_Dnxy(4 * I) + 142) < MaxX) And ((k_Dnxy(1 + 4 * I) + 42) < Yx) And ((k_Dnxy(4 * I) + 142) > fr) And ((k_Dnxy(1 + 4 * I) + 42) > MaxY) Then

                ' With this option off or MapSiz below 6, kX, Yz and Hjs are never assigned during
                ' the call and stay zero, so no offset is applied.
                If Form2.座標位置補正データToolStripMenuItem.Checked And MapSiz >= 6 Then
                    kX(0) = ZuXYZn(k_Dnxy(4 * I), k_Dnxy(1 + 4 * I), Yz(0), Hjs(0))
                    kX(1) = ZuXYZn(k_Dnxy(2 + 4 * I), k_Dnxy(3 + 4 * I), Yz(1), Hjs(1))
                End If
                ' X grows east from Xmin and Y grows downward from YMax. Example: x = 900, Xmin =
                ' 1000, Xpc = 0.5 gives (900 + 142 - 1000) / 0.5 = 84; the Short target rounds
                ' fractions.
                K_X = (k_Dnxy(4 * I) + kX(0) + 142 - Xmin) / Xpc
                K_Y = (YMax - k_Dnxy(1 + 4 * I) - Yz(0) - 42) / Ypc
                K_X1 = (k_Dnxy(2 + 4 * I) + kX(1) + 142 - Xmin) / Xpc
                K_Y1 = (YMax - k_Dnxy(3 + 4 * I) - Yz(1) - 42) / Ypc

                ' The low four bits are tested first, so 1, 2, 5, 6, 7 or 8 there wins over the
                ' high-nibble cases: 16 gives orange but 18 gives QBColor(9). Unmatched codes stay
                ' gray. These colours match the legend in 管路凡例表示.
                g_H = QBColor(7)
                If GiSyoyu(I) Mod 16 = 1 Then
                    g_H = QBColor(12)
                ElseIf GiSyoyu(I) Mod 16 = 2 Then
                    g_H = QBColor(9)
                ElseIf GiSyoyu(I) Mod 16 = 6 Then
                    g_H = QBColor(11)
                ElseIf GiSyoyu(I) Mod 16 = 7 Then
                    g_H = QBColor(0)
                ElseIf GiSyoyu(I) Mod 16 = 5 Then
                    g_H = QBColor(13)
                ElseIf GiSyoyu(I) Mod 16 = 8 Then
                    g_H = QBColor(10)
                ElseIf (GiSyoyu(I) \ 16) = 1 Then
                    g_H = RGB(252, 150, 0)
                ElseIf (GiSyoyu(I) \ 16) = 2 Then
                    g_H = RGB(252, 150, 254)
                End If
                ' High nibble 5 sets DashStyle value 1 (Dash); every other code draws solid.
                If (GiSyoyu(I) \ 16) = 5 Then K_FC = 1 Else K_FC = 0
                ' An end point landing exactly on pixel (0,0) is treated as absent and nothing is
                ' drawn.
                If K_X1 <> 0 Or K_Y1 <> 0 Then
                    If MapSiz > 5 Then
                        Iro = System.Drawing.ColorTranslator.FromOle(g_H)
                        Pen = New System.Drawing.Pen(Iro, K_WFC)
                        Pen.DashStyle = K_FC
                        MyGraphics.DrawLine(Pen, K_X, K_Y, K_X1, K_Y1)
                        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(0)))
                        Rec.X = K_X - 1
                        Rec.Y = K_Y - 1
                        Rec.Width = 2
                        Rec.Height = 2
                        MyGraphics.FillRectangle(MyBrush, Rec)
                        Rec.X = K_X1 - 1
                        Rec.Y = K_Y1 - 1
                        Rec.Width = 2
                        Rec.Height = 2
                        MyGraphics.FillRectangle(MyBrush, Rec)
                        MyBrush.Dispose()
                        Pen.Dispose()
                        k_HiWN = k_HiWN + 1
                        ' The first record sets the bound to 1000 and the next growth happens at
                        ' index 1001; only the last dimension changes, as ReDim Preserve requires.
                        If k_HiWN > Gmn Then
                            Gmn = k_HiWN + 1000
                            ReDim Preserve k_HiWnP(2, Gmn)
                        End If
                        ' Row 2 keeps the segment's index into k_Dnxy and GiSyoyu; rows 0 and 1
                        ' hold the absolute Hjs values for start and end, zero when no correction
                        ' ran.
                        k_HiWnP(2, k_HiWN) = I
                        k_HiWnP(0, k_HiWN) = Math.Abs(Hjs(0))
                        k_HiWnP(1, k_HiWN) = Math.Abs(Hjs(1))
                    Else
                        Iro = System.Drawing.ColorTranslator.FromOle(g_H)
                        Pen = New System.Drawing.Pen(Iro, K_WFC)
                        Pen.DashStyle = K_FC
                        MyGraphics.DrawLine(Pen, K_X, K_Y, K_X1, K_Y1)
                        Pen.Dispose()
                    End If
                End If
            End If
        Next I
        MyGraphics.Dispose()
        K_WFC = 0
        Form2.Picture1.Refresh()
        Form2.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Draws the duct cross-section of record N with its origin at (SX, SY), doubling every size
    ''' when Check1 is ticked, then lists duct types, length and depth below. Per record it reads 40
    ''' Gdan cells, 10 Siyou words, 3 Kanshy/KanKei entries, 4 KanN counts, one Keik and two Fka
    ''' values.
    ''' </summary>
    Public Sub 管路配置表示(GR As Graphics, SX As Short, SY As Short, N As Integer)
        Dim Pen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(QBColor(0)), 1)

        'Kanshy     管種コードを格納
        'Gdan       管路段数を格納
        'KanKei     管径を格納
        'KanN       管路を格納
        'Siyou      仮想管路＆死管

        Dim MyBrush As System.Drawing.SolidBrush
        Dim A As Short, B As Short
        Dim PX As Short, PY As Short
        Dim X As Byte, Y As Byte, S As Byte, D As Byte
        Dim sa As String

        If Form2.Check1.Checked Then
            S = 2
        Else
            S = 1
        End If
        For A = 0 To 39
            ' Each Siyou word packs four 2-bit duct states; A = 5 reads word 1 of the record,
            ' divides by 4^1 and keeps bits 2-3.
            B = (Siyou(A \ 4 + 10 * N) \ (4 ^ (A Mod 4))) Mod 4
            ' A zero cell ends the list, so cells after the first empty one are never drawn.
            If Gdan(A + 40 * N) = 0 Then Exit For
            If Gdan(A + 40 * N) > 0 Then
                ' The low nibble is row plus one and the high nibble column plus one. Example with
                ' S = 1: 35 (hex 23) gives row 2, column 1, so PY = 26 and PX = 14 from the
                ' origin; rows stack upward 7 pixels apart.
                Y = (Gdan(A + 40 * N) Mod 16) - 1
                X = (Gdan(A + 40 * N) \ 16) - 1
                PY = (40 - Y * 7) * S + SY
                PX = (7 + X * 7) * S + SX
                ' The white fill comes first so each circle hides whatever lies beneath it.
                MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(15)))
                GR.FillPie(MyBrush, PX - 3 * S, PY - 3 * S, 6 * S, 6 * S, 0, 360)
                MyBrush.Dispose()
                ' Reset on each pass because the B = 0 case leaves the pen dotted.
                Pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                ' B picks the legend symbol: 0 dotted outline with gray core, 1 outline with black
                ' core, 2 bare outline, 3 outline crossed out.
                If B = 0 Then
                    Pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                    GR.DrawEllipse(Pen, PX - 3 * S, PY - 3 * S, 6 * S, 6 * S)

                    MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(8)))
                    GR.FillPie(MyBrush, PX - 2 * S, PY - 2 * S, 4 * S, 4 * S, 0, 360)
                    MyBrush.Dispose()
                ElseIf B = 1 Then
                    GR.DrawEllipse(Pen, PX - 3 * S, PY - 3 * S, 6 * S, 6 * S)

                    MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(0)))
                    GR.FillPie(MyBrush, PX - 2 * S, PY - 2 * S, 4 * S, 4 * S, 0, 360)
                    MyBrush.Dispose()
                ElseIf B = 2 Then
                    GR.DrawEllipse(Pen, PX - 3 * S, PY - 3 * S, 6 * S, 6 * S)

                Else
                    GR.DrawEllipse(Pen, PX - 3 * S, PY - 3 * S, 6 * S, 6 * S)
                    GR.DrawLine(Pen, PX - 2 * S, PY - 2 * S, PX + 2 * S, PY + 2 * S)
                    GR.DrawLine(Pen, PX + 2 * S, PY - 2 * S, PX - 2 * S, PY + 2 * S)
                End If
            End If
        Next A

        Dim Font As New System.Drawing.Font("ＭＳ Ｐゴシック", 8 * S, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128)

        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(0)))
        ' A is left at the first zero-count index, or 3 when all three slots are used, and the
        ' lines below use it as the next text row, 9*S apart.
        For A = 0 To 2
            If KanN(A + 4 * N) = 0 Then Exit For

            sa = Kdt(Kanshy(A + 3 * N)) & CStr(KanKei(A + 3 * N)) & "×" & CStr(KanN(A + 4 * N))
            GR.DrawString(sa, Font, MyBrush, 2 * S + SX, 45 * S + 9 * A * S + SY)
        Next A
        ' The fourth KanN slot is a catch-all count printed on its own row.
        If KanN(3 + 4 * N) > 0 Then
            sa = "TIP他 ×" & CStr(KanN(3 + 4 * N))
            GR.DrawString(sa, Font, MyBrush, 2 * S + SX, 45 * S + 9 * A * S + SY)
            A = A + 1
        End If

        ' Keik is divided by 10 for metres, so 125 prints L=12.5m.
        sa = "L=" & Format(Keik(N) / 10, "#0.0") & "m"
        GR.DrawString(sa, Font, MyBrush, 2 * S + SX, 45 * S + 9 * A * S + SY)
        MyBrush.Dispose()
        A = A + 1

        ' Fka holds two depths per record divided by 100 for metres; equal values print one depth,
        ' otherwise a range, so 80 and 120 give 0.8～1.2m.
        If Fka(2 * N) = Fka(1 + 2 * N) Then
            sa = "深さ" & Format(Fka(2 * N) / 100, "0.0") & "m"
        Else
            sa = "深さ" & Format(Fka(2 * N) / 100, "0.0") & "～" & Format(Fka(1 + 2 * N) / 100, "0.0") & "m"
        End If
        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(12)))
        GR.DrawString(sa, Font, MyBrush, 2 * S + SX, 45 * S + 9 * A * S + SY)
        MyBrush.Dispose()
        Font.Dispose()
        Pen.Dispose()
    End Sub


    ''' <summary>
    ''' The colours mirror the GiSyoyu cases in 地中管路表示 and the four symbols mirror the B states in
    ''' 管路配置表示, so all three must change together.
    ''' </summary>
    Public Sub 管路凡例表示()
        If Form2.地中管路ToolStripMenuItem.Checked = False Then
            Form2.Picture3.Visible = False
            Exit Sub
        End If
        Dim IB As Image
        Dim X1 As Short, Y1 As Short
        Dim MyGraphics As System.Drawing.Graphics
        Dim MyBrush As System.Drawing.SolidBrush
        Dim Font As System.Drawing.Font
        Dim Iro As System.Drawing.Color
        Dim Pen As System.Drawing.Pen

        ' The size is set before Form2_Resize is invoked and before drawing, so both the handler
        ' and the 120x220 fill see the new size.
        Form2.Picture3.Image = Nothing
        Form2.Picture3.Width = 120
        Form2.Picture3.Height = 220
        Form2.Form2_Resize(Form2, New System.EventArgs())
        Call Pic3_BW(15)
        MyGraphics = Form2.AutoGraphics(Form2.Picture3)
        Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128)
        Iro = System.Drawing.ColorTranslator.FromOle(RGB(240, 240, 240))
        MyBrush = New System.Drawing.SolidBrush(Iro)
        MyGraphics.FillRectangle(MyBrush, 0, 0, 120, 220)
        MyBrush.Dispose()
        Iro = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
        MyBrush = New System.Drawing.SolidBrush(Iro)
        MyGraphics.DrawString("管路表示色　凡例", Font, MyBrush, 10, 10)
        MyBrush.Dispose()

        Pen = New System.Drawing.Pen(Iro, 1)

        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(12)))
        MyGraphics.DrawString("配電", Font, MyBrush, 10, 30)
        MyBrush.Dispose()
        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(9)))
        MyGraphics.DrawString("送電(SNW)", Font, MyBrush, 10, 30 + 15)
        MyBrush.Dispose()
        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(11)))
        MyGraphics.DrawString("送電(送電管理)", Font, MyBrush, 10, 30 + 2 * 15)
        MyBrush.Dispose()
        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(0)))
        MyGraphics.DrawString("発変電", Font, MyBrush, 10, 30 + 3 * 15)
        MyBrush.Dispose()
        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(13)))
        MyGraphics.DrawString("当社他", Font, MyBrush, 10, 30 + 4 * 15)
        MyBrush.Dispose()
        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(10)))
        MyGraphics.DrawString("お客さま設備", Font, MyBrush, 10, 30 + 5 * 15)
        MyBrush.Dispose()

        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(252, 150, 0)))
        MyGraphics.DrawString("自治体管路", Font, MyBrush, 10, 30 + 6 * 15)
        MyBrush.Dispose()

        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(252, 150, 254)))
        MyGraphics.DrawString("CCB", Font, MyBrush, 10, 30 + 7 * 15)
        MyBrush.Dispose()

        ' Rows are 15 pixels apart; each filled core sits 2 pixels inside its 10-pixel circle.
        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(0)))
        MyGraphics.DrawEllipse(Pen, 5, 150, 10, 10)
        MyGraphics.FillPie(MyBrush, 7, 150 + 2, 6, 6, 0, 360)
        MyGraphics.DrawString("実装管路", Font, MyBrush, 30, 150)
        MyGraphics.DrawEllipse(Pen, 5, 150 + 1 * 15, 10, 10)
        MyGraphics.DrawString("空管路", Font, MyBrush, 30, 150 + 1 * 15)
        MyGraphics.DrawEllipse(Pen, 5, 150 + 2 * 15, 10, 10)

        MyGraphics.DrawString("死管", Font, MyBrush, 30, 150 + 2 * 15)
        MyGraphics.DrawLine(Pen, 6, 150 + 1 + 2 * 15, 14, 150 + 9 + 2 * 15)
        MyGraphics.DrawLine(Pen, 14, 150 + 1 + 2 * 15, 6, 150 + 9 + 2 * 15)

        ' Set dotted only here so the three symbols above keep solid outlines.
        Pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        MyGraphics.DrawEllipse(Pen, 5, 150 + 3 * 15, 10, 10)
        MyGraphics.DrawString("仮想管路", Font, MyBrush, 30, 150 + 3 * 15)
        MyBrush.Dispose()
        MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(8)))
        MyGraphics.FillPie(MyBrush, 7, 150 + 2 + 3 * 15, 6, 6, 0, 360)
        MyBrush.Dispose()
        Font.Dispose()
        Pen.Dispose()

        MyGraphics.Dispose()
		Form2.Picture3.Visible = True
    End Sub


End Module
