' Loads load-equipment, outage, low-voltage line and earth-point arrays from binary files, draws
' earth markers onto Form2's map picture, and requests map images by creating key-named marker
' files. The folder is HiPas when HiChk is 1 and DefltPas otherwise. FukaLood reads the equipment
' arrays and then calls FukaTeidenLood, which may call FukaLood back once when record counts
' disagree. Every loader uses file number 56, so their calls must not overlap. EarthPR draws only
' what EarthLood has already put into EDt and EDtN.
Imports AlreZo.Module2
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module1
    '高低圧経路検索

    Public Sub FukaTeidenLood()
        '"Fuka.dat"に対応する "FukaTeiden.dat"を開いて 停電情報を複写
        Dim PP As String, Kaz As Short, NF As Integer, F7 As Long
        ' Persists across calls so a count mismatch triggers at most one FukaLood call; it is
        ' cleared after a successful read.
        Static FT_lood As Boolean
        If HiChk = 1 Then PP = HiPas & "\" Else PP = DefltPas & "\" '2004/09 黒部対応
        ' With "-G" or an F in the command line, G_Open is called when the file is absent and
        ' B_Open when it exists and T3m is 0; T3m of 2 does nothing.
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            If Dir(PP & "FukaTeiden.dat") = "" Then
                G_Open((SitenCx), "FukaTeiden.dat")
            Else
                If T3m = 0 Then
                    B_Open((SitenCx), "FukaTeiden.dat")
                ElseIf T3m = 2 Then
                End If
            End If
        End If
        ' Without the file, outage state comes from the sign of the paired counts: FkKosuu(4) = -3
        ' gives FukaTeiden(2) = 1 and FkKosuu(4) = 3; a negative second count gives 2; entries
        ' whose FkLYou is -1 are skipped.
        If Dir(PP & "FukaTeiden.dat") = "" Then
            For NF = 0 To FkDtcn
                If FkLYou(NF) = -1 Then
                ElseIf FkKosuu(2 * NF) < 0 Then
                    FukaTeiden(NF) = 1 : FkKosuu(2 * NF) = Math.Abs(FkKosuu(2 * NF))
                ElseIf FkKosuu(1 + 2 * NF) < 0 Then
                    FukaTeiden(NF) = 2 : FkKosuu(1 + 2 * NF) = Math.Abs(FkKosuu(1 + 2 * NF))
                End If
            Next
        Else
            ' Assumes five bytes per entry and gives the highest index: a 500-byte file gives 99,
            ' which matches FkDtcn for 100 entries.
            F7 = (FileLen(PP & "FukaTeiden.dat") / 5) - 1
            If FkDtcn <> F7 Then
                If FT_lood = False Then
                    FT_lood = True
                    Call FukaLood()
                    Exit Sub
                Else
                    ' Static, so the mismatch warning appears once per run.
                    Static FT_MsgB As Boolean
                    If FT_MsgB = False Then
                        FT_MsgB = True
                        Kaz = MsgBox("負荷設備データ数(" & FkDtcn & "件)と負荷充停電データ数(" & F7 & "件)があいません。" & vbCrLf & "停電している場合、停電箇所にずれが生じる可能性があります。" & vbCrLf & "継続する場合は 000-0000 配電部 田中 までご連絡ください")
                    End If
                End If
                ' A shorter file shrinks FkDtcn and both arrays, and ReDim without Preserve clears
                ' them, so the reads below take only the entries present.
                If FkDtcn > F7 Then
                    FkDtcn = F7
                    ReDim FukaTeiden(F7), EndFedNo(F7)
                End If
            End If
            FileOpen(56, PP & "FukaTeiden.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' FileGet fills the whole array, so the array sizes set earlier decide how many bytes
            ' are read; FukaTeiden must be read before EndFedNo.
            FileGet(56, FukaTeiden) '---- 2004/08/18 修正
            FileGet(56, EndFedNo) '付け替え
            FileClose(56)
            TeidenTime(3) = FileDateTime(PP & "FukaTeiden.dat")
            FT_lood = False
            For NF = 0 To FkDtcn
                ' Values outside 1 to 1000000 are replaced with the low six digits of FkFedNo:
                ' 1234567890 gives 567890.
                If EndFedNo(NF) <= 0 Or EndFedNo(NF) > 1000000 Then EndFedNo(NF) = FkFedNo(NF) Mod 1000000
            Next
        End If
    End Sub
    '-----------------------------------------------------------------
    Public Sub FukaLood()
        ' Reads only while nothing is loaded, so repeated calls do nothing.
        If FkDtcn = 0 Then    '2001/11/16
            Dim PP As String
            If HiChk = 1 Then PP = HiPas & "\" Else PP = DefltPas & "\" '2004/09 黒部対応
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                G_Open((SitenCx), "Fuka.dat")
            End If
            FileOpen(56, PP & "Fuka.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' The count sits at byte 1; FkDnxy and FkKosuu hold two elements per entry, giving 2 *
            ' FkDtcn + 2 elements.
            FileGet(56, FkDtcn, 1)
            ReDim FkDnxy(2 * FkDtcn + 1), FkFedNo(FkDtcn), FkLYou(FkDtcn), FkKosuu(2 * FkDtcn + 1), Sityoson(FkDtcn), FukaTeiden(FkDtcn), EndFedNo(FkDtcn)

            ' The read order must match the file layout.
            FileGet(56, FkDnxy) '--- 2004/03/08 修正
            FileGet(56, FkFedNo)
            FileGet(56, FkLYou)
            FileGet(56, FkKosuu)
            FileGet(56, Sityoson)

            FileClose(56)
            ' Runs after the arrays are sized, because FukaTeidenLood relies on FkDtcn, FkLYou and
            ' FkKosuu.
            Call FukaTeidenLood()
            TeidenTime(1) = FileDateTime(PP & "Fuka.dat")
            ' Only fills KeiSiten if it is still 0: an FkFedNo(0) of 1234567890 gives 12.
            If KeiSiten = 0 Then KeiSiten = (FkFedNo(0) \ 100000000)

        End If ' 2001/11/16
    End Sub
    ''' <summary>
    ''' Bits 3 to 7 of jyo give a step from 0 to 31, where 0 means no move; otherwise the point
    ''' moves 6 units at an angle of 0.3925 * (step - 1) radians, so jyo = 16 adds about 5.54 to X
    ''' and subtracts about 2.30 from Y.
    ''' </summary>
    Public Sub KaiMov(ByVal jyo As Byte, ByRef X As Short, ByRef Y As Short)
        jyo = (
            (jyo And 248) / 8)
        If jyo > 0 Then
            X = X + 6 * Math.Cos(0.3925 * (jyo - 1))
            Y = Y - 6 * Math.Sin(0.3925 * (jyo - 1))
        End If
    End Sub
    '-----------  
    Public Sub HiLoSave()
        Dim PP As String
        If HiChk = 1 Then PP = HiPas & "\" Else PP = DefltPas & "\" '2004/09 黒部対応
        ' Writes nothing in the "-G" or F mode; the write order matches the order HiLoLode reads.
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then Exit Sub
        FileOpen(56, PP & "TeiatuSen.dat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
        FilePut(56, LoDtn)
        FilePut(56, Loxy)
        FilePut(56, LoSiz)
        FileClose(56)
    End Sub
    '-------------------------------
    Public Sub HiLoLode()
        Dim PP As String
        If HiChk = 1 Then PP = HiPas & "\" Else PP = DefltPas & "\" '2004/09 黒部対応
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            G_Open((SitenCx), "TeiatuSen.dat")
        End If
        FileOpen(56, PP & "TeiatuSen.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        FileGet(56, LoDtn)
        ' Loxy gets 4 * LoDtn + 5 elements and LoSiz gets LoDtn + 1, and these sizes set how much
        ' FileGet reads.
        ReDim Loxy(3 + 4 * LoDtn + 1)
        ReDim LoSiz(LoDtn)
        FileGet(56, Loxy)
        FileGet(56, LoSiz)
        FileClose(56)
        ' LSortNo starts as the indexes 0 to LoDtn before it is passed with Loxy to JQuickSort.
        ReDim LSortNo(LoDtn)
        For I As Integer = 0 To LoDtn : LSortNo(I) = I : Next
        JQuickSort(Loxy, LSortNo, 0, LoDtn, 4, 0)
    End Sub
    '-------------------------------

    Public Sub EarthLood()
        Dim PP As String
        If HiChk = 1 Then PP = HiPas & "\" Else PP = DefltPas & "\" '2004/09 黒部対応
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            G_Open((SitenCx), "EDtF.dat")
        End If
        FileOpen(56, PP & "EDtF.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ' Counts 15-byte records, and a partial trailing record is ignored; an empty file gives
        ' EDtN = 0, which EarthPR treats as nothing to draw.
        EDtN = (LOF(56) \ 15)
        ReDim EDt(EDtN - 1)
        FileGet(56, EDt)
        FileClose(56)
    End Sub

    Public Sub EarthPR()
        Dim I As Integer, XN, YN1 As Single, XE1, YE As Single
        Dim X, Y As Short, X0, Y0 As Single
        Dim Z As Color
        Dim W8 As Short, ZW As Integer
        Dim Font9 As Font, LstX, LstY As Short
        ' A SelEDtN of -1 marks an empty selection of drawn earth points.
        If MapSiz < 6 Or EDtN = 0 Then
            SelEDtN = -1
        Else
            If Form2.Earth.Checked = False Then
                Form2.Cursor = System.Windows.Forms.Cursors.Default
                SelEDtN = -1
            Else
                Dim Graph1 As Graphics = Form2.AutoGraphics(Form2.Picture1)
                Font9 = New Font("ＭＳ Ｐゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' The test window reaches 100 map pixels beyond each edge plus 0.005, while YMax
                ' and Xmin hold the visible map's top-left corner in map units.
                XE1 = XE + ((MapSizX + 200) / 2) * Xpc + 0.005
                XN = XE - ((MapSizX + 200) / 2) * Xpc - 0.005
                YE = YN + ((MapSizY + 200) / 2) * Ypc + 0.005
                YN1 = YN - ((MapSizY + 200) / 2) * Ypc - 0.005
                YMax = YN + (MapSizY / 2) * Ypc
                Xmin = XE - (MapSizX / 2) * Xpc
                Dim oldFont As Font = Font9
                Font9 = FontChangeSize(Font9, 10)
                oldFont.Dispose()
                SelEDtN = -1
                For I = 0 To EDtN - 1 '2014/02/03 同時に具体位置を記憶
                    ' Points are shifted by 142 in X and 42 in Y, both for the window test and for
                    ' plotting.
                    If EDt(I).X + 142 < XE1 And EDt(I).Y + 42 < YE Then
                        If EDt(I).X + 142 > XN And EDt(I).Y + 42 > YN1 Then
                            If Form2.座標位置補正データToolStripMenuItem.Checked = True And MapSiz >= 6 Then
                                X0 = 座標補正.ZuXYZn(EDt(I).X, EDt(I).Y, Y0, ZW)
                            End If
                            ' Converts to pixels: with Xmin = 1000, Xpc = 2 and EDt.X + X0 = 1000,
                            ' X = 142 / 2 = 71.
                            X = (EDt(I).X + X0 + 142 - Xmin) / Xpc
                            Y = (YMax - EDt(I).Y - Y0 - 42) / Ypc
                            SelEDtN = SelEDtN + 1
                            ' ReDim Preserve can grow only the last dimension, so each point is a
                            ' column: row 1 holds the EDt index and row 0 holds Abs(ZW).
                            ReDim Preserve SelEDt(1, SelEDtN)
                            SelEDt(1, SelEDtN) = I
                            SelEDt(0, SelEDtN) = Math.Abs(ZW) '2014/02/06 Abs
                            If EDt(I).R0 > 0 Then
                                ' In VB, True is -1, so the bracket times -2 adds 2: R0 > 0 draws
                                ' colour 10, or 12 when Syu bit 4 is set or R1 > 0; otherwise
                                ' colour 8 is used.
                                Z = System.Drawing.ColorTranslator.FromOle(QBColor(10 + ((EDt(I).Syu And 4) > 0 Or EDt(I).R1 > 0) * -2))
                            Else
                                Z = System.Drawing.ColorTranslator.FromOle(QBColor(8))
                            End If
                            Dim B As New SolidBrush((Z))
                            ' A marker at the same pixel as the previous one moves 10 pixels right
                            ' so that the letters do not overlap.
                            If LstX = X And LstY = Y Then W8 = 10 Else W8 = 1
                            ' The low two bits of Syu pick the letter: 0 gives Ｚ, 1 Ａ, 2 Ｂ and 3
                            ' Ｄ.
                            Graph1.DrawString(Mid("ＺＡＢＤ", (EDt(I).Syu And 3) + 1, 1), Font9, B, X + W8, Y + 1)
                            B.Dispose()
                            LstX = X : LstY = Y

                        End If
                    End If
                Next I
                Graph1.Dispose()
                Font9.Dispose()
                Form2.Cursor = System.Windows.Forms.Cursors.Default
            End If
        End If
    End Sub

    Public Function P_GIS(ByRef GX As Single, ByRef GY As Single, ByRef GSZ As Short, ByRef RV As String) As Short
        ' 戻り    0=正常   1=異常
        '         数値0 & 数値1 & フォルダ名 & 地図記号
        Dim KEY3 As String
        ' Stays 1 if an error jumps to GISERR before the end.
        P_GIS = 1
        On Error GoTo GISERR
        If SVDir_FName <> "" Then
            Form2.Timer3.Enabled = False
            System.Windows.Forms.Application.DoEvents()
        End If

        ' If no size item is checked, the previous MapSizX and MapSizY are kept.
        If Form2.MapBic(0).Checked = True Then
            MapSizX = 1100 : MapSizY = 800
        ElseIf Form2.MapBic(1).Checked = True Then
            MapSizX = 1600 : MapSizY = 1200
        ElseIf Form2.MapBic(2).Checked = True Then
            MapSizX = 2400 : MapSizY = 1800
        End If

        ' GX = 135.5 and GY = 35.25 start the key as "13550000&3525000&"; a GSZ of 9 becomes "A".
        KEY3 = "1" & Int((GX - 100) * 100000) & "&" & Int(GY * 100000) & "&" & MapSizX & "&" & MapSizY & "&"
        KEY3 = KEY3 & RV & "&" & Hex(GSZ + 1) & "&" & MapColor

        ' From here on, errors are skipped, so the function still restarts Timer3 and returns 0.
        On Error Resume Next
        If PNGchk = 1 Then
            ' Opening in Binary mode creates the file; a .PMAP file gets one 4-byte Integer
            ' written, while a .MAP file is left empty.
            FileOpen(1, SVDir & KEY3 & ".PMAP", OpenMode.Binary)
            FilePut(1, 1196314761)
        Else
            FileOpen(1, SVDir & KEY3 & ".MAP", OpenMode.Binary)
        End If
        FileClose(1)   ' 2001/11/11
        Form2.Picture1.Height = (MapSizY + 4) : Form2.Picture1.Width = (MapSizX + 4)


        P_GIS = 0
        SVDir_FName = SVDir & KEY3
        ' The shown name replaces each & in the key with _.
        Form2.Tcex(0).Text = SVDir : Form2.Tcex(1).Text = Join(Split(KEY3, "&"), "_")
        Form2.Timer3.Interval = 2500 : Form2.Timer3.Enabled = True
        TimCx = Timer

        Exit Function
GISERR:
    End Function
    '-----------------------------------------
    '与えられたファイルがそのフォルダの dir 結果に含まれるかを返す
    Public Function WSH_Dir(Fn As String) As Boolean
        Dim FP As String, FName As String
        ' Splits at the last backslash; with no backslash, the folder part is empty and a plain
        ' dir runs.
        FP = Mid(Fn, 1, InStrRev(Fn, "\"))
        FName = Mid(Fn, InStrRev(Fn, "\") + 1)

        Dim objWsh As Object, objExec As Object
        objWsh = CreateObject("WScript.Shell")

        Dim strCmd As String
        If FP <> "" Then strCmd = "dir """ & FP & """" Else strCmd = "dir "

        objExec = objWsh.Exec("%ComSpec% /c " & strCmd)

        'Windowsの標準コマンド発行の場合、すぐにStdOutに取りに行くとエラーになるので、
        '終了するまでStdOutを読みながら待機する
        Dim strStdOut As String = ""
        ' Reads lines while the command runs, then collects any remainder after it ends.
        Do While (objExec.Status = 0)
            If Not objExec.StdOut.AtEndOfStream Then strStdOut = strStdOut & objExec.StdOut.ReadLine() & vbCrLf
            System.Windows.Forms.Application.DoEvents()
        Loop

        If Not objExec.StdOut.AtEndOfStream Then strStdOut = strStdOut & objExec.StdOut.ReadAll

        ' Plain substring search, so a name found anywhere in the listing, even inside another
        ' file name, counts as present.
        WSH_Dir = InStrRev(strStdOut, FName) > 0

        objExec = Nothing
        objWsh = Nothing
    End Function
End Module
