' Handles several Form2 actions on a pole-and-wire map. A route search between two pole numbers
' draws the route and builds a tab-separated table that Button27 later copies from Button27.Tag.
' Menu toggles flip their check mark and redraw through JyusouHyouji. Photo-index handlers edit
' the PotoURLDT entry whose index is in ToolTip1.Tag, then redraw and write the whole array back
' to the binary index file. Coordinate actions read the two values in LBW.Text and turn them into
' map links, clipboard text or a placed address label.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its Tag holds the index into PotoURLDT of the photo entry that the delete, rename and move
    ''' menu items act on.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Position that 住所取得 offsets by 5 to place each new address label.
    ''' </summary>
    Dim PimX, PimY As Single

    ''' <summary>
    ''' Depth-first search from the pole in TextBox17 to the pole in TextBox18 over wires 0..LoWN,
    ''' skipping wires whose Abs(LoSiz) Mod 10 is 9. Each hop is drawn on Picture1, and one row per
    ''' pole is added to the table. Loc is the search stack of (wire, matching end, depth) and Jidan
    ''' is the current path by depth; both allow indices 0 to 100.
    ''' </summary>
    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        Dim Loc(2, 100) As Integer, Idx, i As Int16
        Dim LoPN, LoPN2 As Int16, Moto, Saki As String
        Dim p2 As Boolean
        Dim L, JJ, LL, JJJ As Integer
        Dim MatomeX(1), MatomeY(1) As Single
        Dim tmp As Int32
        Dim LoPNEnd() As Integer
        Dim Jidan(2, 100) As Integer
        Dim Oya As Integer
        Dim Pen2 As Pen
        Dim g As Graphics = AutoGraphics(Picture1)
        Pen2 = New Pen(ColorTranslator.FromOle(QBColor(9)), 2)

        Moto = TextBox17.Text
        Saki = TextBox18.Text
        ' LoPNEnd marks a wire once it has been pushed, so no wire enters the stack twice and the
        ' search ends.
        ReDim LoPNEnd(LoWN)
' A pass that pushes something loops back with the same Moto. The next pass then finds nothing new
' and falls into the pop branch, which gives depth-first order.
SearchStart:
        p2 = False
        For i = 0 To LoWN
            For LoPN = 0 To 1
                LoPN2 = (LoPN + 1) Mod 2
                ' A wire qualifies when either end's pole number equals Moto. LoPN records which
                ' end matched, so the far end is (LoPN + 1) Mod 2.
                If Moto = DentyuNo(Loxy(LoPN * 2 + 4 * LoWnP(2, i)) + 142, Loxy(LoPN * 2 + 1 + 4 * LoWnP(2, i)) + 42) And Math.Abs(LoSiz(LoWnP(2, i))) Mod 10 < 9 And LoPNEnd(i) = 0 Then
                    Loc(0, Idx) = i : Loc(1, Idx) = LoPN : Loc(2, Idx) = Oya : LoPNEnd(i) = 1 : Idx = Idx + 1 : p2 = True
                End If
            Next
        Next
        ' Pop the newest entry, write it into the path at its depth, and continue from the pole at
        ' the wire's far end. Going back to a smaller depth overwrites the abandoned part of
        ' Jidan. An empty stack means no route.
        If p2 = False Then
            Idx = Idx - 1
            If Idx < 0 Then MsgBox("経路が見つかりませんでした。") : Exit Sub
            Oya = Loc(2, Idx)
            For LoPN = 0 To 1
                Jidan(LoPN, Oya) = Loc(LoPN, Idx)
            Next
            LoPN2 = (Jidan(1, Oya) + 1) Mod 2
            Moto = DentyuNo(Loxy(LoPN2 * 2 + 4 * LoWnP(2, Jidan(0, Oya))) + 142, Loxy(LoPN2 * 2 + 1 + 4 * LoWnP(2, Jidan(0, Oya))) + 42)
            Oya = Oya + 1
            ' On reaching the target, the extra slot at depth Oya repeats the last wire with its
            ' far end, so the final pole can be printed.
            If Saki = Moto Then
                Jidan(0, Oya) = Jidan(0, Oya - 1)
                Jidan(1, Oya) = LoPN2 : GoTo SearchEnd
            End If
        End If
        GoTo SearchStart
SearchEnd:
        ' Builds the header row; each path step adds a row of pole number, size (Abs(LoSiz) \ 10),
        ' two dashes, computed span and the two coordinate columns.
        Moto = "" : Moto = Moto & "開始柱" & vbTab & "サイズ" & vbTab & "(地中)" & vbTab & "(径間)" & vbTab & "座標から求めた径間" & vbTab & "世界座標東経(E)" & vbTab & "世界座標北緯(N)"

        For i = 0 To Oya - 1
            LoPN = Jidan(1, i)
            Moto = Moto & vbCrLf & DentyuNo(Loxy(LoPN * 2 + 4 * LoWnP(2, Jidan(0, i))) + 142, Loxy(LoPN * 2 + 1 + 4 * LoWnP(2, Jidan(0, i))) + 42) & vbTab & Math.Abs(LoSiz(LoWnP(2, Jidan(0, i)))) \ 10 & vbTab & "-" & vbTab & "-" & vbTab
            ' Zdx results (keyed by LoWnP(0) and LoWnP(1)) are added to both endpoints before the
            ' span is measured and the line is drawn.
            MatomeX(0) = Zdx(MatomeY(0), Math.Abs(LoWnP(0, Jidan(0, i))))
            MatomeX(1) = Zdx(MatomeY(1), LoWnP(1, Jidan(0, i)))
            tmp = Math.Sqrt((Loxy(1 + 4 * LoWnP(2, Jidan(0, i))) + MatomeY(0) - (Loxy(3 + 4 * LoWnP(2, Jidan(0, i))) + MatomeY(1))) ^ 2 + ((Loxy(4 * LoWnP(2, Jidan(0, i))) + MatomeX(0) - (Loxy(2 + 4 * LoWnP(2, Jidan(0, i))) + MatomeX(1))) * Math.Cos((Loxy(3 + 4 * LoWnP(2, Jidan(0, i))) + 42) * 3.141592 / 180)) ^ 2) * 100000000 / 90
            Moto = Moto & VB6.Format(tmp / 10, "##.0")
            ' Converts endpoints to picture pixels: x is measured from Xmin by Xpc, and y is
            ' flipped from YMax by Ypc.
            L = (Loxy(4 * LoWnP(2, Jidan(0, i))) + MatomeX(0) + 142 - Xmin) / Xpc
            LL = (YMax - Loxy(1 + 4 * LoWnP(2, Jidan(0, i))) + MatomeY(0) - 42) / Ypc
            JJ = (Loxy(2 + 4 * LoWnP(2, Jidan(0, i))) + MatomeX(1) + 142 - Xmin) / Xpc
            JJJ = (YMax - Loxy(3 + 4 * LoWnP(2, Jidan(0, i))) + MatomeY(1) - 42) / Ypc
            g.DrawLine(Pen2, L, LL, JJ, JJJ)

            Moto = Moto & vbTab & Loxy(LoPN * 2 + 4 * LoWnP(2, Jidan(0, i))) + MatomeX(0) + 142 + D_Gps(0)
            Moto = Moto & vbTab & Loxy(LoPN * 2 + 1 + 4 * LoWnP(2, Jidan(0, i))) + MatomeY(0) + 42 + D_Gps(1)
            ' Optionally appends a code for the pole: the first WCPxy point within 0.0001 of it on
            ' both axes gives WCPL Mod &H20, its low five bits. The column stays empty if nothing
            ' matches.
            If 本柱ToolStripMenuItem.Checked = True Then
                Moto = Moto & vbTab
                For LoPN2 = 0 To WCP_ShN
                    If Math.Abs(WCPxy(2 * WCP_Sh(1, LoPN2)) - Loxy(LoPN * 2 + 4 * LoWnP(2, Jidan(0, i)))) < 0.0001 And Math.Abs(WCPxy(1 + 2 * WCP_Sh(1, LoPN2)) - Loxy(LoPN * 2 + 1 + 4 * LoWnP(2, Jidan(0, i)))) < 0.0001 Then
                        Moto = Moto & WCPL(WCP_Sh(1, LoPN2)) Mod &H20 : Exit For
                    End If
                Next
            End If
        Next
        ' After the loop i equals Oya, so Jidan(0, i) is the extra final slot from the target
        ' branch. This last row has a dash instead of a span.
        LoPN = Jidan(1, Oya)
        Moto = Moto & vbCrLf & DentyuNo(Loxy(LoPN * 2 + 4 * LoWnP(2, Jidan(0, i))) + 142, Loxy(LoPN * 2 + 1 + 4 * LoWnP(2, Jidan(0, i))) + 42) & vbTab & Math.Abs(LoSiz(LoWnP(2, Jidan(0, i)))) \ 10 & vbTab & "-" & vbTab & "-" & vbTab & "-"
        Moto = Moto & vbTab & Loxy(LoPN * 2 + 4 * LoWnP(2, Jidan(0, i))) + MatomeX(LoPN) + 142 + D_Gps(0)
        Moto = Moto & vbTab & Loxy(LoPN * 2 + 1 + 4 * LoWnP(2, Jidan(0, i))) + MatomeY(LoPN) + 42 + D_Gps(1)
        If 本柱ToolStripMenuItem.Checked = True Then
            Moto = Moto & vbTab
            For LoPN2 = 0 To WCP_ShN
                If Math.Abs(WCPxy(2 * WCP_Sh(1, LoPN2)) - Loxy(LoPN * 2 + 4 * LoWnP(2, Jidan(0, i)))) < 0.0001 And Math.Abs(WCPxy(1 + 2 * WCP_Sh(1, LoPN2)) - Loxy(LoPN * 2 + 1 + 4 * LoWnP(2, Jidan(0, i)))) < 0.0001 Then
                    Moto = Moto & WCPL(WCP_Sh(1, LoPN2)) Mod &H20 : Exit For
                End If
            Next
        End If
        ' The finished table is kept in Button27.Tag for the copy button.
        Button27.Enabled = True : Button27.Tag = Moto
        g.Dispose()
        Picture1.Refresh()
    End Sub

    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        Dim s As String = Button27.Tag
        ' When CheckBox2 is checked, the header row is dropped by keeping the text after the first
        ' CrLf. Button26 always puts a CrLf after the header.
        If CheckBox2.Checked = True Then s = Mid(s, InStr(s, vbCrLf) + 2)
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(s)
    End Sub

    Private Sub 高圧線座標あいまい検索ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 高圧線座標あいまい検索ToolStripMenuItem.Click
        ' Flips the check mark and redraws so the display reflects the new setting.
        If 高圧線座標あいまい検索ToolStripMenuItem.Checked = True Then
            高圧線座標あいまい検索ToolStripMenuItem.Checked = False
        Else
            高圧線座標あいまい検索ToolStripMenuItem.Checked = True
        End If
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' Accepts a pasted pair of numbers separated by a space or tab and splits it into a range: "30
    ''' 12" gives Text8(3)=12 and Text8(0)=30. Command19 then runs. Writing a single number back
    ''' into Text8(0) yields one field, so a re-entry does nothing.
    ''' </summary>
    Private Sub _Text8_0_TextChanged(sender As Object, e As EventArgs) Handles _Text8_0.TextChanged
        Dim N() As String : N = Split(Text8(0).Text, " ")
        If UBound(N) = 0 Then N = Split(Text8(0).Text, vbTab)
        If UBound(N) = 1 Then
            If Val(N(0)) > Val(N(1)) Then
                Text8(3).Text = Val(N(1)) : Text8(0).Text = Val(N(0))
            Else
                Text8(3).Text = Val(N(0)) : Text8(0).Text = Val(N(1))
            End If
            Command19_Click(Command19, New System.EventArgs())
        End If
    End Sub

    Private Sub 自動化高圧線アンマッチ表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 自動化高圧線アンマッチ表示ToolStripMenuItem.Click
        If 自動化高圧線アンマッチ表示ToolStripMenuItem.Checked = False Then
            自動化高圧線アンマッチ表示ToolStripMenuItem.Checked = True
        Else
            自動化高圧線アンマッチ表示ToolStripMenuItem.Checked = False
        End If
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' Turning photos on clears Poto and loads the index file. The record count is the file length
    ''' \ 128, and with zero records PotoURLDT is not resized. Turning off sets the count to 0, so
    ''' the photo list is treated as empty.
    ''' </summary>
    Private Sub 設備画像_Click(sender As Object, e As EventArgs) Handles 設備画像.Click
        If 設備画像.Checked = False Then
            設備画像.Checked = True
            If Poto.Checked Then Poto.Checked = False : PotoURLN = 0
            画像登録360.Enabled = True : 画像登録GPS.Enabled = True
            FileOpen(56, "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\360\PhotoURL" & St36 & ".dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared, -1)
            PotoURLN = FileLen("\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\360\PhotoURL" & St36 & ".dat") \ 128
            If PotoURLN > 0 Then ReDim PotoURLDT(0 To PotoURLN - 1) : FileGet(56, PotoURLDT)
            FileClose(56)
            表示年ToolStripMenuItem.Enabled = True
        Else
            設備画像.Checked = False : 画像登録360.Enabled = False : 画像登録GPS.Enabled = False
            表示年ToolStripMenuItem.Enabled = False
            PotoURLN = 0
        End If
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' Registration modes are exclusive: checking one clears the other and Poto.
    ''' </summary>
    Private Sub 画像登録360_Click(sender As Object, e As EventArgs) Handles 画像登録360.Click
        If 画像登録360.Checked = False Then
            画像登録360.Checked = True : 画像登録GPS.Checked = False : Poto.Checked = False
        Else
            画像登録360.Checked = False
        End If
    End Sub

    Private Sub 画像登録GPS_Click(sender As Object, e As EventArgs) Handles 画像登録GPS.Click
        If 画像登録GPS.Checked = False Then
            画像登録GPS.Checked = True : 画像登録360.Checked = False : Poto.Checked = False
        Else
            画像登録GPS.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' False for Nothing or for any character in GetInvalidFileNameChars, which includes the path
    ''' separators. The stored name therefore cannot add folders to the batch commands.
    ''' </summary>
    Private Shared Function IsPlainFileName(ByVal name As String) As Boolean
        Return name IsNot Nothing AndAlso name.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) < 0
    End Function

    ''' <summary>
    ''' Wraps in double quotes and doubles every %, so a%b becomes "a%%b" and the batch file keeps
    ''' the literal percent sign.
    ''' </summary>
    Private Shared Function BatchQuote(ByVal text As String) As String
        Return """" & Replace(text, "%", "%%") & """"
    End Function

    ''' <summary>
    ''' Writes a one-line del batch file for the image in a subfolder named by the first two
    ''' characters of its name. It then deletes the index file, removes the selected entry and
    ''' rewrites the index.
    ''' </summary>
    Private Sub 削除ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 削除ToolStripMenuItem.Click
        If Not IsPlainFileName(PotoURLDT(ToolTip1.Tag).URL) Then Exit Sub
        FileOpen(49, "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\File_del.bat", OpenMode.Output)

        Print(49, "del " & BatchQuote("\\10.127.252.69\map\360\" & Mid(PotoURLDT(ToolTip1.Tag).URL, 1, 2) & "\" & PotoURLDT(ToolTip1.Tag).URL) & vbCrLf)
        FileClose(49)
        System.IO.File.Delete("\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\360\PhotoURL" & St36 & ".dat")
        Dim i As Integer
        If ToolTip1.Tag = PotoURLN - 1 Then
            ' When the only entry is removed, the count becomes 0 and the method returns before
            ' rewriting, so no index file remains.
            If ToolTip1.Tag = 0 Then JyusouHyouji() : PotoURLN = 0 : Exit Sub
            PotoURLN = PotoURLN - 1
            ReDim Preserve PotoURLDT(0 To PotoURLN - 1)
        Else
            ' Shifts later entries down over the removed one: with 5 entries and Tag 2, entries 3
            ' and 4 move to 2 and 3, and the array shrinks to 0..3.
            For i = ToolTip1.Tag To PotoURLN - 2 : PotoURLDT(i) = PotoURLDT(i + 1) : Next
            PotoURLN = PotoURLN - 1
            ReDim Preserve PotoURLDT(0 To PotoURLN - 1)
        End If
        JyusouHyouji()

        FileOpen(56, "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\360\PhotoURL" & St36 & ".dat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared, -1)
        FilePut(56, PotoURLDT)
        FileClose(56)
    End Sub

    ''' <summary>
    ''' Toggles the ".360" marker in the image name: "AB1.360.jpg" becomes "AB1.jpg" and "AB1.jpg"
    ''' becomes "AB1.360.jpg". A ren batch line is written with the full old path and the bare new
    ''' name, since ren takes only a name as its target.
    ''' </summary>
    Private Sub 画像GPS変更ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 画像GPS変更ToolStripMenuItem.Click
        Dim p, pp As String
        If Not IsPlainFileName(PotoURLDT(ToolTip1.Tag).URL) Then Exit Sub
        If InStr(PotoURLDT(ToolTip1.Tag).URL, ".360") > 0 Then
            p = Mid(PotoURLDT(ToolTip1.Tag).URL, 1, InStr(PotoURLDT(ToolTip1.Tag).URL, ".360")) & "jpg"
        Else
            p = Mid(PotoURLDT(ToolTip1.Tag).URL, 1, InStrRev(PotoURLDT(ToolTip1.Tag).URL, ".")) & "360.jpg"
        End If
        pp = "\\10.127.252.69\map\360\" & Mid(PotoURLDT(ToolTip1.Tag).URL, 1, 2) & "\"
        FileOpen(49, "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\File_mov.bat", OpenMode.Output)
        Print(49, "ren " & BatchQuote(pp & PotoURLDT(ToolTip1.Tag).URL) & " " & BatchQuote(p) & vbCrLf)
        FileClose(49)
        PotoURLDT(ToolTip1.Tag).URL = p
        JyusouHyouji()
        FileOpen(56, "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\360\PhotoURL" & St36 & ".dat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared, -1)
        FilePut(56, PotoURLDT)
        FileClose(56)
    End Sub

    Private Sub 座標変更ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 座標変更ToolStripMenuItem.Click
        ' The menu Tag holds "x_y"; "12.5_3.25" sets x=12.5 and y=3.25, and the index is then
        ' redrawn and rewritten.
        Dim Tmp As String() : Tmp = Split(座標変更ToolStripMenuItem.Tag, "_")
        PotoURLDT(ToolTip1.Tag).x = Val(Tmp(0))
        PotoURLDT(ToolTip1.Tag).y = Val(Tmp(1))
        JyusouHyouji()
        FileOpen(56, "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\360\PhotoURL" & St36 & ".dat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared, -1)
        FilePut(56, PotoURLDT)
        FileClose(56)
    End Sub

    Private Sub ストリートビュー表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ストリートビュー表示ToolStripMenuItem.Click
        ' LBW.Text has two comma-separated parts, each with two leading characters dropped before
        ' Val. The URLs put WY first and WX second, both with five decimals.
        Dim WX, WY As Double : Dim N() As String : N = Split(LBW.Text, ",") : WX = Val(Mid(N(0), 3)) : WY = Val(Mid(N(1), 3))
        UrlOpen("https://maps.google.com/maps?q=" & "&layer=c&cbll=" & Format(WY, "#00.00000") & "," & Format(WX, "#00.00000"))
    End Sub
    Private Sub GoogleMap表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GoogleMap表示ToolStripMenuItem.Click
        Dim WX, WY As Double : Dim N() As String : N = Split(LBW.Text, ",") : WX = Val(Mid(N(0), 3)) : WY = Val(Mid(N(1), 3))
        UrlOpen("https://maps.google.co.jp/maps?q=" & Format(WY, "#00.00000") & "," & Format(WX, "#00.00000") & "(Point)&z=18")
    End Sub

    Private Sub GMapURL貼り付けToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GMapURL貼り付けToolStripMenuItem.Click
        Dim WX, WY As Double : Dim N() As String : N = Split(LBW.Text, ",") : WX = Val(Mid(N(0), 3)) : WY = Val(Mid(N(1), 3))
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText("https://maps.google.co.jp/maps?q=" & Format(WY, "#00.00000") & "," & Format(WX, "#00.00000") & "(Point)&z=18")
    End Sub

    Private Sub 座標貼り付けToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 座標貼り付けToolStripMenuItem.Click
        Dim WX, WY As Double : Dim N() As String : N = Split(LBW.Text, ",") : WX = Val(Mid(N(0), 3)) : WY = Val(Mid(N(1), 3))
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(WX & vbTab & WY)
    End Sub

    Private Sub 住所取得ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 住所取得ToolStripMenuItem.Click
        ' Loads the service key first if it is empty, then asks the reverse-geocoding service for
        ' the address at WX,WY. Nothing happens unless the reply contains an address element.
        Dim WX, WY As Double : Dim N() As String : N = Split(LBW.Text, ",") : WX = Val(Mid(N(0), 3)) : WY = Val(Mid(N(1), 3))
        Dim addres As String : Dim SURL(0) As String

        If MF_Key = "" Then MapFanKEY()

        SURL(0) = "https://api-srch-pre.mapfan.com/v1/addrname?key={key}&fmt=xml&lonlat=" & WX & "," & WY
        SURL(0) = Replace(SURL(0), "{key}", MF_Key)
        addres = GetWebHtml(SURL(0))
        If InStr(addres, "<address>") > 0 Then
            ' The 9 skips the "<address>" tag itself, and the text is cut at the first closing
            ' tag.
            addres = Mid(addres, InStr(addres, "<address>") + 9) : addres = Mid(addres, 1, InStr(addres, "</address>") - 1)
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(addres)
            ' Each address gets the next Label5 slot; PLN is advanced so earlier labels stay on
            ' screen.
            Label5(PLN).Visible = True : Label5(PLN).Top = PimY + 5 : Label5(PLN).Left = PimX + 5
            Label5(PLN).Text = addres
            PLN = PLN + 1
        End If
    End Sub

End Class
