' Draws map overlays for a form's picture boxes from 256-pixel slippy-map tiles cached as files in
' MyDir. Both routines turn the centre coordinates, shifted by D_Gps, into fractional tile numbers
' with lX and lY. They then work out how many tiles on each side cover MapSizX by MapSizY pixels,
' and place each tile at the map centre offset by its tile index less the fractional part. Missing
' or too-small tiles are fetched before drawing, and when 全社外 is below 1 a self-deleting batch
' file copies local tiles to a shared folder. Error handlers pause with Form2.TimLoop and resume
' at the next statement, so one bad tile does not stop the draw.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Drawing.Imaging

Partial Module Google
    ''' <summary>
    ''' Overlays the hazard layer chosen by Haza_Cx on Form2.Picture1 at zoom Z in three passes:
    ''' bulk-copy tiles from MapDir, download those still missing with MDS.exe, then draw. PNG tiles
    ''' are drawn at half opacity; for layer 8 above zoom 14, lines are traced in colour from
    ''' zoom-15 GeoJSON tiles.
    ''' </summary>
    Public Sub ハザードMap(ByRef Pic As PictureBox, ByRef E0 As Single, ByRef N0 As Single, ByVal Z As Short)
        Dim i As Short, j As Short
        Dim bmp As Image
        Dim TY() As Short, TX() As Short

        ' Only zooms 10 to 18 are drawn, and layer 10 stops at zoom 13.
        If (Haza_Cx = 0 Or Z < 10 Or Z > 18) Or GR3D < 4 Then Exit Sub
        If Haza_Cx = 10 And Z > 13 Then Exit Sub
        Form2.Cursor = Cursors.WaitCursor
        TY = New Short(1) {}
        TX = New Short(1) {}
        Dim Ye As Double, Xn As Double, PX As Double, PY As Double, iX As Double, iY As Double
        Dim wFile As String
        Dim st As Single = DateAndTime.Timer
        Dim ff As String, f As String, oFile As String, MapDir As String

        If 全社外 < 1 Then MapDir = "\\10.127.252.69\map" Else MapDir = ""
        Dim ZF As Short, Zsa As Short
        Ye = E0 + D_Gps(0) : Xn = N0 + D_Gps(1) : ZF = Z
        Dim aExp As String
        Dim aUrl As String = Haza_URL
        ' Layer 8 beyond zoom 14 uses zoom-15 vector tiles, and Zsa is how many display tiles one
        ' such tile spans per side. For example, Z = 17 gives 2^(17-15) = 4, so the tile ranges
        ' below shrink by that factor. YMax and Xmin are the map's top and left edges in
        ' coordinate units, used to project GeoJSON points to pixels.
        If Haza_Cx = 8 And Z > 14 Then
            ZF = 15 : aExp = ".geojson" : aUrl = "http://disaportal.gsi.go.jp/data/vector/10_kinkyuuyusou/"
            YMax = YN + MapSizY / 2 * Ypc
            Xmin = XE - MapSizX / 2 * Xpc
            Zsa = 2 ^ (Z - 15)
        Else
            aExp = ".png" : Zsa = 1
        End If
        ' iX and iY are fractional tile numbers; PX and PY are how far the centre lies into its
        ' tile, from 0 up to 1.
        iX = lX(Ye, ZF) : iY = lY(Xn, ZF)
        PX = iX - Int(iX)
        PY = iY - Int(iY)
        ' TX and TY are tile offsets from the centre tile that cover half the map on each side.
        ' Example with MapSizX = 800, PX = 0.25 and Zsa = 1: TX(0) = -((400 - 64) \ 256 + 1) = -2
        ' and TX(1) = (400 - 192) \ 256 + 1 = 1, so columns -2 to 1 are handled.
        TX(0) = -((MapSizX / 2 - 256 * (PX)) \ (256 * Zsa) + 1)
        TX(1) = (MapSizX / 2 - 256 * (1 - PX)) \ (256 * Zsa) + 1
        TY(0) = -((MapSizY / 2 - 256 * (PY)) \ (256 * Zsa) + 1)
        TY(1) = (MapSizY / 2 - 256 * (1 - PY)) \ (256 * Zsa) + 1
        Dim g As Graphics
        g = Form2.AutoGraphics2(Form2.Picture1)
        Dim ff2 As String, iFile As String
        ' The colour matrix keeps RGB and halves alpha, so raster tiles are drawn half transparent
        ' over the base map.
        Dim ImgA As New ImageAttributes()
        Dim MT As New ColorMatrix()
        MT.Matrix00 = 1
        MT.Matrix11 = 1
        MT.Matrix22 = 1
        MT.Matrix33 = 0.5
        MT.Matrix44 = 1
        ImgA.SetColorMatrix(MT)
        'http://disaportal.gsi.go.jp/data/raster/01_flood_l2_shinsuishin_rank/10/901/385.png
        'http://disaportal.gsi.go.jp/data/vector/10_kinkyuuyusou/{z}/{x}/{y}.geojson
        oFile = MapDir & "\Haza" & Haza_Cx
        Dim BtOutStr As String, iDir As String, dString As String
        Dim Line() As String, Sname() As String, Sudo() As String, STD() As String
        Dim bScol As Short, pMax As Short, sMax As Short, k As Short, ii As Short, m As Short
        Dim bbPts() As Point
        Dim bScoS As Color

        ' Unless CommandL contains F or 全社外 is above 0, one batch file per tile column copies
        ' tiles from the share's Z\X\Y layout to flat names in MyDir and then deletes itself. The
        ' columns run in parallel, and only the last is waited on, for up to 1500 ms.
        If InStr(CommandL, "F") = 0 And 全社外 <= 0 Then
            For j = TX(0) To TX(1)
                FileOpen(49, MyDir & "\Mp_copy" & FNo & "_" & j & ".bat", OpenMode.Output)
                For i = TY(0) To TY(1)
                    ff = "\Haza" & Haza_Cx & "Z" & ZF & "X" & Int(iX) + j & "Y" & Int(iY) + i & aExp
                    f = oFile & "\Z" & ZF & "\X" & Int(iX) + j & "\" & Int(iY) + i & aExp
                    Print(49, "copy " & f & " " & MyDir & ff & " /y" & vbCrLf)
                Next
                Print(49, "del " & MyDir & "\Mp_copy" & FNo & "_" & j & ".bat")
                FileClose(49)
                If j < TX(1) Then
                    Shell(MyDir & "\Mp_copy" & FNo & "_" & j & ".bat", AppWinStyle.Hide, False)
                Else
                    Shell(MyDir & "\Mp_copy" & FNo & "_" & j & ".bat", AppWinStyle.Hide, True, 1500)
                End If
            Next
        End If
        iDir = ""
        ' Tiles that are absent or under 200 bytes become URL and destination pairs appended to
        ' one MDS.exe command line per column. The last column waits up to 1500 ms, and
        ' TimLoop(500) gives the others time before drawing.
        For j = TX(0) To TX(1)
            BtOutStr = ""
            For i = TY(0) To TY(1)
                ff2 = "Haza" & Haza_Cx & "Z" & ZF & "X" & Int(iX) + j & "Y" & Int(iY) + i & aExp
                wFile = MyDir & "\" & ff2
                ' Layer 10 URLs put the Y tile number before X.
                If Haza_Cx = 10 Then
                    iFile = aUrl & ZF & "/" & Int(iY) + i & "/" & Int(iX) + j & aExp
                Else
                    iFile = aUrl & ZF & "/" & Int(iX) + j & "/" & Int(iY) + i & aExp
                End If
                f = oFile & "\Z" & ZF & "\X" & Int(iX) + j & "\" & Int(iY) + i & aExp
                If Dir(wFile) = "" Then
                    BtOutStr = BtOutStr & " " & iFile & " " & wFile
                    ' Each tile queued for download is also queued in iDir for copying to the
                    ' shared folder after drawing.
                    If 全社外 < 1 Then iDir = iDir & "copy " & wFile & " \\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\ /y" & vbCrLf
                Else
                    If FileLen(wFile) < 200 Then
                        BtOutStr = BtOutStr & " " & iFile & " " & wFile
                        If 全社外 < 1 Then iDir = iDir & "copy " & wFile & " \\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\ /y" & vbCrLf
                    End If
                End If
            Next i
            If BtOutStr <> "" Then
                If j < TX(1) Then
                    Shell(My.Application.Info.DirectoryPath & "\MDS.exe" & BtOutStr, AppWinStyle.MinimizedNoFocus, False)
                Else
                    Shell(My.Application.Info.DirectoryPath & "\MDS.exe" & BtOutStr, AppWinStyle.MinimizedNoFocus, True, 1500)
                End If
            End If
        Next j
        Form2.TimLoop(500)
        ' Only tiles present in MyDir are drawn; one that is still missing leaves a gap without
        ' raising an error.
        For j = TX(0) To TX(1)
            For i = TY(0) To TY(1)
                ff2 = "Haza" & Haza_Cx & "Z" & ZF & "X" & Int(iX) + j & "Y" & Int(iY) + i & aExp
                wFile = MyDir & "\" & ff2
                iFile = aUrl & ZF & "/" & Int(iX) + j & "/" & Int(iY) + i & aExp
                f = oFile & "\Z" & ZF & "\X" & Int(iX) + j & "\" & Int(iY) + i & aExp
                If Dir(wFile) <> "" Then
                    If Haza_Cx = 8 And Z > 14 Then
                        On Error GoTo 0
                        ' The whole file is read into a string of its own length, and spaces and
                        ' line breaks are removed so the splits below match the text exactly.
                        dString = Space(FileLen(wFile))
                        FileOpen(40, wFile, OpenMode.Binary)
                        FileGet(40, dString, -1, False)
                        FileClose(40)
                        dString = Replace(dString, " ", "")
                        dString = Replace(dString, vbCrLf, "")
                        Dim Tuika As Short
                        ' Splitting on the N10_002 key gives one chunk per feature. When the first
                        ' chunk is under 80 characters (Tuika = 1), each chunk holds its key value
                        ' followed by its coordinates; otherwise the coordinates come first and
                        ' the value is read from the next chunk. Example: 4 chunks with Tuika = 0
                        ' give features 0 to 2, each coloured from chunk k + 1.
                        Line = Split(dString, "N10_002")
                        If Len(Line(0)) < 80 Then Tuika = 1 Else Tuika = 0
                        sMax = UBound(Line) - 1 + Tuika
                        ' With Tuika = 0 and no key in the file, sMax is -1 and the file is
                        ' skipped.
                        If sMax < 0 Then GoTo Next_file
                        For k = Tuika To sMax
                            ' The colour digit is the fourth character after the key: 1 draws sky
                            ' blue, 2 green, and anything else orange.
                            bScol = Val(Mid(Line(k + 1 - Tuika), 4, 1))
                            ' Only the text between the first [[ and the last ]] is kept. A
                            ' multi-line feature is then split at ]],[[ into its lines, and the
                            ' leftover outer bracket is trimmed from the first and last of them.
                            Line(k) = Mid(Line(k), InStr(Line(k), "[[") + 2)
                            Line(k) = Mid(Line(k), 1, InStrRev(Line(k), "]]") - 1)
                            Sname = Split(Line(k), "]],[[")
                            If UBound(Sname) > 0 Then
                                Sname(0) = Mid(Sname(0), 2)
                                Sname(UBound(Sname)) = Mid(Sname(UBound(Sname)), 1, Len(Sname(UBound(Sname))) - 1)
                            End If
                            ' Each line splits into x,y pairs at ],[ and needs at least two points
                            ' to be drawn.
                            For m = 0 To UBound(Sname)
                                Sudo = Split(Sname(m), "],[")
                                pMax = UBound(Sudo)
                                If pMax < 1 Then Continue For
                                bbPts = New Point(pMax) {}
                                If bScol = 1 Then bScoS = Color.SkyBlue Else If bScol = 2 Then bScoS = Color.Green Else bScoS = Color.Orange
                                For ii = 0 To pMax
                                    STD = Split(Sudo(ii), ",")
                                    ' If a leftover bracket makes the first number read as 0, the
                                    ' text is cut to begin at its first 1.
                                    If Val(STD(0)) = 0 Then STD(0) = Mid(STD(0), InStr(STD(0), "1"))
                                    ' Points are projected linearly: X counts Xpc units from Xmin
                                    ' after removing the D_Gps(0) shift, and Y counts Ypc units
                                    ' down from YMax.
                                    bbPts(ii).X = (Val(STD(0)) - D_Gps(0) - Xmin) / Xpc
                                    bbPts(ii).Y = (YMax - Val(STD(1)) + D_Gps(1)) / Ypc
                                Next ii
                                Form2.Polyline(g, 4, bScoS, bbPts)
                            Next m
                        Next k
Next_file:
                    Else
                        ' Raster tiles of zero length are skipped; a failing load goes to
                        ' ERROR_Jump, and a failing draw is ignored.
                        On Error GoTo ERROR_Jump
                        If FileLen(wFile) > 0 Then
                            bmp = CreateImage(wFile)
                            On Error Resume Next
                            ' The tile's top-left corner is the map centre plus its column and row
                            ' times 256, less the fractional offset. For example, j = 1, PX = 0.25
                            ' and MapSizX = 800 put it at x = 400 + 256 - 64 = 592.
                            g.DrawImage(bmp, New Rectangle(New Point(MapSizX / 2 + j * 256 - PX * 256, MapSizY / 2 + i * 256 - PY * 256), bmp.Size), 0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, ImgA)
                            On Error GoTo 0
                        End If
                    End If
                End If
            Next
        Next
        On Error GoTo 0
        ' The queued copy commands go into a self-deleting batch file that runs hidden without
        ' being waited on.
        If iDir <> "" Then
            FileOpen(49, MyDir & "\Mp_copy" & FNo & ".bat", OpenMode.Output)
            Print(49, iDir)
            Print(49, "del " & MyDir & "\Mp_copy" & FNo & ".bat")
            FileClose(49)
            Shell(MyDir & "\Mp_copy" & FNo & ".bat", AppWinStyle.Hide)
        End If
        Form2.Picture1.Refresh()
        g.Dispose()
        Form2.Cursor = Cursors.Default
        Exit Sub
ERROR_Jump:
        ' After a pause, the statement after the failing one runs.
        Form2.TimLoop(200)
        Resume Next
    End Sub
    ''' <summary>
    ''' Draws base-map tiles onto Form2.Picture4 when Form2.重ね合わせ is checked, fetching each missing
    ''' tile with F_Open. It then makes white pixels transparent and sets the result as Picture1's
    ''' background image.
    ''' </summary>
    Public Sub 地理院表示(ByRef Pic As PictureBox, ByRef E0 As Single, ByRef N0 As Single, ByVal Z As Short)
        If Form2.重ね合わせ.Checked = False Or Z > 18 Or GR3D < 4 Then Exit Sub
        Form2.Cursor = Cursors.WaitCursor
        Dim i As Short, j As Short
        Dim bmp As Image

        Dim TY() As Short, TX() As Short
        TY = New Short(1) {}
        TX = New Short(1) {}
        Dim Ye As Double, Xn As Double
        Dim PX As Double, PY As Double
        Dim iX As Double, iY As Double
        Dim f As String
        Dim st As Single = DateAndTime.Timer
        Form2.Picture4.Image = Nothing
        Ye = E0 + D_Gps(0) : Xn = N0 + D_Gps(1)
        iX = lX(Ye, Z) : iY = lY(Xn, Z)
        PX = iX - Int(iX) : PY = iY - Int(iY)

        ' Tile ranges follow the same formula as ハザードMap, with one display tile per file.
        TX(0) = -((MapSizX / 2 - 256 * (PX)) \ 256 + 1)
        TX(1) = (MapSizX / 2 - 256 * (1 - PX)) \ 256 + 1
        TY(0) = -((MapSizY / 2 - 256 * (PY)) \ 256 + 1)
        TY(1) = (MapSizY / 2 - 256 * (1 - PY)) \ 256 + 1

        ' Picture4 is sized to the whole map so every tile offset lands inside it.
        Form2.Picture4.Height = MapSizY
        Form2.Picture4.Width = MapSizX
        Dim OFile As String
        Dim BtOutStr As String
        Dim t As Boolean
        Dim g As Graphics
        g = Form2.AutoGraphics(Form2.Picture4)
        ' BtOutStr starts with the 11-character echo-off line, so a length over 20 below means at
        ' least one copy command was added.
        BtOutStr = "@echo off" & vbCrLf
        On Error GoTo ERROR_Jump
        Dim dx As String
        Dim bat As String
        Dim bmp2 As System.Drawing.Bitmap
        For j = TX(0) To TX(1)
            For i = TY(0) To TY(1)
                ' Local tiles are named 8Z{z}X{x}Y{y}.png, and the fetch argument appends x, y and
                ' z to TMap_URL(0), joined with %20.
                dx = "8Z" & Z & "X" & Int(iX) + j & "Y" & Int(iY) + i & ".png"
                f = MyDir & "\" & dx
                bat = TMap_URL(0) & Int(iX) + j & "%20" & Int(iY) + i & "%20" & Z
                OFile = "\\10.127.252.69\map\F5\Z" & Z & "\X" & Int(iX) + j & "\" & Int(iY) + i & ".png"
                ' t = True means the local file is used as it is. That covers a file over 400
                ' bytes, a smaller one created today (so it is not fetched again the same day), or
                ' one renamed from a file with a trailing Z.
                If Dir(f) <> "" Then
                    If FileLen(f) > 400 Then
                        t = True
                    Else
                        If System.IO.File.GetCreationTime(f).Date = Now.Date Then t = True Else t = False
                    End If
                    If 全社外 < 1 Then BtOutStr = BtOutStr & "copy " & f & " \\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\ /y" & vbCrLf
                Else
                    If Dir(f & "Z") <> "" Then
                        System.IO.File.Move(f & "Z", f)
                        t = True
                        If 全社外 < 1 Then BtOutStr = BtOutStr & "copy " & f & " \\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\ /y" & vbCrLf
                    Else
                        t = False
                    End If
                End If
                ' Otherwise F_Open fetches the tile under the name dx, and the tile is drawn and
                ' queued for copying only if it arrives larger than 400 bytes.
                If t = False Then
                    Call F_Open(bat, dx)
                    If System.IO.File.Exists(f) Then
                        If FileLen(f) > 400 Then
                            bmp = CreateImage(f)
                            g.DrawImage(bmp, New Rectangle(New Point(MapSizX / 2 + (j) * 256 - PX * 256, MapSizY / 2 + (i) * 256 - PY * 256), bmp.Size))
                            If InStr(CommandL, "F") = 0 Then BtOutStr = BtOutStr & "copy " & f & " \\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\ /y" & vbCrLf
                        End If
                    End If
                    cx(0) += 1
                Else
                    bmp = CreateImage(f)
                    On Error Resume Next
                    g.DrawImage(bmp, New Rectangle(New Point(MapSizX / 2 + j * 256 - PX * 256, MapSizY / 2 + i * 256 - PY * 256), bmp.Size))
                    On Error GoTo ERROR_Jump
                End If
            Next
        Next
        On Error GoTo 0
        ' The copy batch runs only when it holds a command and 全社外 is below 1.
        If Len(BtOutStr) > 20 And 全社外 < 1 Then
            FileOpen(49, MyDir & "\Tb_copy" & FNo & ".bat", OpenMode.Output)
            Print(49, BtOutStr)
            Print(49, "del " & MyDir & "\Tb_copy" & FNo & ".bat")
            FileClose(49)
            Shell(MyDir & "\Tb_copy" & FNo & ".bat", AppWinStyle.Hide, False)
        End If
        ' White is made transparent so the tiles overlay the map once handed to Picture1's
        ' background, and Picture4 is then cleared of the image.
        bmp2 = Form2.Picture4.Image
        bmp2.MakeTransparent(Color.White)
        Form2.Picture4.Refresh()
        Form2.Picture1.BackgroundImage = Form2.Picture4.Image
        Form2.Picture4.Image = Nothing
        Form2.Cursor = Cursors.Default
        Exit Sub
ERROR_Jump:
        ' After a pause, the statement after the failing one runs.
        Form2.TimLoop(500)
        Resume Next
    End Sub
End Module
