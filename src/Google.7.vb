' Fetches parcel-map tiles at zoom 17 and above, caches them as PNG files in MyDir, and paints
' them onto Form2's picture box around the current position. 地番図読み込み works out which tiles cover
' the map area and calls 地番図要求, which queues copies from a network share and downloads by an
' external program. It then calls 地番図表示, which waits briefly for the last requested tile, composes
' each tile and draws it. LstFNm and TB_Up are module-level state set by 地番図要求 and read by 地番図表示,
' so the request step must run first. MDS downloads URL and path pairs passed as one
' space-separated string, and D_SpotMap separately draws spot markers.
Imports System.IO
Imports System.Net
Imports System.Text

Partial Module Google
    ''' <summary>
    ''' Reads the whole response at url as UTF-8 text. The nested Using blocks dispose the reader,
    ''' stream and client even when ReadToEnd throws.
    ''' </summary>
    Public Function GetWebHtml(url As String) As String
        Using client As New WebClient()
            Using st As Stream = client.OpenRead(url)

                Using sr As New StreamReader(st, Encoding.GetEncoding("UTF-8"))
                    Return sr.ReadToEnd
                End Using
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Sends a blocking POST with an empty form body (the False argument to Open makes the call
    ''' wait for the reply) and returns the response text exactly as received.
    ''' </summary>
    Public Function getjson(ByVal URL As String) As String
        Dim sc As Object = CreateObject("ScriptControl")
        'デフォルトの言語を設定する
        sc.Language = "JScript"
        'AddCodeでスクリプトを追加する
        Dim sf As String = "function jsonParse(s) { return eval('(' + s + ')'); }"
        sc.AddCode(sf)
        Dim sD As String = ""
        Dim oXHR As Object = CreateObject("MSXML2.XMLHTTP")

        oXHR.Open("POST", URL, False)
        oXHR.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
        oXHR.send(sD)   ' 送信
        Return oXHR.ResponseText
    End Function
    Public Sub 地番図読み込み(ByRef Pic As PictureBox, ByRef E0 As Single, ByRef N0 As Single, ByVal Z As Short)

        ' Nothing is drawn when 地番_Type is 0, the zoom is below 17 or GR3D is below 4. Both
        ' callees repeat this test, so they can also be called directly.
        If 地番_Type = 0 Or Z < 17 Or GR3D < 4 Then : Exit Sub : End If
        Dim T As Single, lmX, lmY As Short
        Dim MpYd(1), MpXd(1) As Short
        Dim X0, Y0, Ex, Ey As Double
        Dim Xi As Short
        Dim Ax, Ay As Double, Tx, Ty As Double
        Form2.Cursor = Cursors.WaitCursor
        T = Timer
        Form2.Picture4.Image = Nothing
        ' The on-screen position plus the D_Gps offset is the point the tiles are centred on.
        Ex = E0 + D_Gps(0)
        Ey = N0 + D_Gps(1)
        Ax = lX(Ex, Z) : Ay = lY(Ey, Z)
        ' Tx and Ty are the fractional position inside the current tile, from 0 up to 1.
        Tx = Ax - Int(Ax) : Ty = Ay - Int(Ay)
        ' The tile offsets reach half the map size each way from the current tile. With MapSizX
        ' 800 and Tx 0.25: (400 - 64) \ 256 + 1 = 2, so the range starts at -2; (400 - 192) \ 256
        ' + 1 = 1, so it ends at 1, giving four columns.
        MpXd(0) = -((MapSizX / 2 - 256 * Tx) \ 256 + 1)
        MpXd(1) = (MapSizX / 2 - 256 * (1 - Tx)) \ 256 + 1
        MpYd(0) = -((MapSizY / 2 - 256 * Ty) \ 256 + 1)
        MpYd(1) = (MapSizY / 2 - 256 * (1 - Ty)) \ 256 + 1
        地番図要求(MpYd(0), MpYd(1), MpXd(0), MpXd(1), Z, Ax, Ay)
        地番図表示(Form2.Picture4, E0, N0, Z)
    End Sub

    Public Sub 地番図要求(ByRef Yd0 As Short, ByRef Yd1 As Short, ByRef Xd0 As Short, ByRef Xd1 As Short, ByVal Z As Short, ByVal MpX As Double, ByVal MpY As Double)

        If 地番_Type = 0 Or Z < 17 Or GR3D < 4 Then : Exit Sub : End If
        Dim J, I As Short
        Dim URL, CL, FNM, nam, sFilePath As String
        Dim BCL As String
        Dim T As Single
        Dim bt As Byte
        Dim Fsize As Single
        BCL = ""
        Dim MpStr As String
        T = Timer
        TB_Up = "" : LstFNm = ""
        ' nam is the cache file for the corner tile (Xd0, Yd0). The code after the copy loop
        ' checks whether it exists before waiting.
        nam = MyDir & "\TmapZ" & CStr(Z) & "X" & CStr(Int(MpX) + Xd0) & "Y" & CStr(Int(MpY) + Yd0) & ".png"
        ' Tiles are copied from the share only when 全社外 is below 1 and the command line contains
        ' no "F".
        If 全社外 < 1 Then
            If InStr(CommandL, "F") = 0 Then
                For I = Xd0 To Xd1
                    For J = Yd0 To Yd1
                        MpStr = MyDir & "\TmapZ" & CStr(Z) & "X" & CStr(Int(MpX) + I) & "Y" & CStr(Int(MpY) + J) & ".png"
                        FNM = "\\10.127.252.69\map\Tmap\" & "Z" & CStr(Z) & "\X" & CStr(Int(MpX) + I) & "\" & CStr(Int(MpY) + J) & ".png"
                        ' Only tiles with no cached file get a copy line. LstFNm remembers the
                        ' last such tile.
                        If Dir(MpStr) = "" Then
                            BCL = BCL + "copy " & FNM & " " & MpStr & " /y" & vbNewLine
                            LstFNm = MpStr
                        End If
                    Next
                    ' Each X column gets its own batch file, which deletes itself after copying.
                    ' Earlier columns start without waiting, so they copy in parallel. Only the
                    ' last column is waited on, for up to 2000 ms.
                    If Len(BCL) > 10 Then   ' Console、X0コピー開始
                        FileOpen(49, MyDir & "\TMp_copy" & FNo & "_" & CStr(I) & ".bat", OpenMode.Output)
                        Print(49, BCL)
                        Print(49, "del " & MyDir & "\TMp_copy" & FNo & "_" & CStr(I) & ".bat")
                        FileClose(49)
                        If I = Xd1 Then
                            Shell(MyDir & "\TMp_copy" & FNo & "_" & CStr(I) & ".bat", AppWinStyle.MinimizedNoFocus, True, 2000)
                            LstFNm = ""
                        Else
                            Shell(MyDir & "\TMp_copy" & FNo & "_" & CStr(I) & ".bat", AppWinStyle.MinimizedNoFocus, False, -1)
                        End If
                        BCL = ""
                    End If
                Next
                ' LstFNm is still set here only when the last column had nothing to copy, so it
                ' names a tile from an earlier batch that was not waited on. In that case the code
                ' polls up to four times, once a second, and jumps to CpEx as soon as the file
                ' appears.
                If Dir(nam) = "" Then
                    Debug.Print("B0")
                Else
                    If LstFNm = "" Then
                        Debug.Print("B0")
                    Else
                        If File.Exists(LstFNm) <> True Then
                            Form2.TimLoop(1000)
                            Debug.Print("B1")
                        Else
                            Debug.Print("B0")
                            GoTo CpEx
                        End If
                        If File.Exists(LstFNm) <> True Then
                            Form2.TimLoop(1000)
                            Debug.Print("B2")
                        Else
                            GoTo CpEx
                        End If
                        If File.Exists(LstFNm) <> True Then
                            Form2.TimLoop(1000)
                            Debug.Print("B3")
                        Else
                            GoTo CpEx
                        End If
                        If File.Exists(LstFNm) <> True Then
                            Form2.TimLoop(1000)
                            Debug.Print("B4")
                        Else
                        End If
                    End If
                End If
CpEx:
            End If
        End If
        ' In the second pass, each column builds one argument string of URL and path pairs for the
        ' downloader.
        LstFNm = ""
        For I = Xd0 To Xd1
            CL = ""
            For J = Yd0 To Yd1

                MpStr = MyDir & "\TmapZ" & CStr(Z) & "X" & CStr(Int(MpX) + I) & "Y" & CStr(Int(MpY) + J) & ".png"
                URL = TMap_URL(0) & CStr(Int(MpX) + I) & "%20" & CStr(Int(MpY) + J) & "%20" & CStr(Z)
                sFilePath = MpStr
                If File.Exists(sFilePath) = False Then
                    ' 地番_Type 2, or zoom 17, fetches a single layer straight to the cache name.
                    ' Otherwise the TMap_URL(0) layer goes to name+"M" and the TMap_URL(1) layer
                    ' to name+"N", and 地番図表示 merges the two. Each URL ends in X, Y and Z separated
                    ' by %20.
                    If 地番_Type = 2 Or Z = 17 Then
                        CL += " " + URL + " " + MpStr : LstFNm = MpStr
                    Else
                        CL += " " + URL + " " + MpStr + "M"
                        CL += " " + TMap_URL(1) & CStr(Int(MpX) + I) & "%20" & CStr(Int(MpY) + J) & "%20" & CStr(Z) & " " + MpStr + "N"
                        LstFNm = MpStr
                    End If
                    ' TB_Up collects copy commands that upload the newly fetched tiles. 地番図表示 runs
                    ' them afterwards.
                    If 全社外 < 1 Then TB_Up += "copy " + MpStr + " \\fileserver.example\pub\llsmap\BMap\ /y" + vbNewLine
                End If
            Next
            ' A length above 10 means at least one URL and path pair was added for this column.
            If Len(CL) > 10 Then
                If 全社外 < 1 Then CL += CL + " P"

                ' The same pattern as the copy batches: columns before the last run without
                ' waiting, and the last one is waited on for up to 2000 ms. LstFNm is then
                ' cleared.
                If I = Xd1 Then
                    Shell(My.Application.Info.DirectoryPath & "\MDS.exe" + CL, AppWinStyle.MinimizedNoFocus, True, 2000)
                    LstFNm = ""
                Else
                    Shell(My.Application.Info.DirectoryPath & "\MDS.exe" + CL, AppWinStyle.MinimizedNoFocus, False, -1)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Starts MDS on a thread-pool task and returns at once without waiting for the downloads.
    ''' </summary>
    Public Sub MDS_Task(CL As String)
        Dim tasks As Task = Task.Factory.StartNew(Sub() MDS(CL))

    End Sub
    ''' <summary>
    ''' CL is split on spaces. S(0) is skipped because strings built as in 地番図要求 begin with a space.
    ''' Then S(1), S(2) form the first URL and path, S(3), S(4) the next, and so on: " u1 p1 u2 p2"
    ''' gives I = 1 and 3. A file is written only when more than 101 bytes arrive, and On Error
    ''' Resume Next keeps one failure from stopping the loop.
    ''' </summary>
    Public Sub MDS(CL As String)
        Dim B() As Byte
        Dim S() As String
        Dim I As Integer
        On Error Resume Next
        S = Split(CL, " ")
        If UBound(S) > 0 Then
            For I = 1 To UBound(S) Step 2
                B = GetWebFile(S(I))
                If UBound(B) > 100 Then
                    FileOpen(56, S(I + 1), OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                    FilePut(56, B)
                    FileClose(56)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Uses the same tile-range formula as 地番図読み込み, with each value rounded by CInt before the
    ''' integer division.
    ''' </summary>
    Public Sub 地番図表示(ByRef Pic As PictureBox, ByRef E0 As Single, ByRef N0 As Single, ByVal Z As Short)
        If 地番_Type = 0 Or Z < 17 Or GR3D < 4 Then
            Exit Sub
        End If
        Dim Ex, Ey As Double
        Dim MpX, MpY As Double
        Dim MpYd(1), MpXd(1) As Short
        Dim MpYj, MpXi As Short
        Dim T As Single
        Form2.Cursor = Cursors.WaitCursor   ' カーソルを砂時計に設定
        T = CInt(Timer) : Ex = E0 + D_Gps(0) : Ey = N0 + D_Gps(1) ' Mesh_new()で使用するコマンド
        Dim MpXX, MpYY As Double
        MpXX = lX(Ex, Z) : MpYY = lY(Ey, Z)
        Dim Ax, Ay As Double
        Ax = MpXX - Int(MpXX) : Ay = MpYY - Int(MpYY)
        MpXd(0) = -(CInt(MapSizX / 2 - 256 * Ax) \ 256 + 1)
        MpXd(1) = CInt(MapSizX / 2 - 256 * (1 - Ax)) \ 256 + 1
        MpYd(0) = -(CInt(MapSizY / 2 - 256 * Ay) \ 256 + 1)
        MpYd(1) = CInt(MapSizY / 2 - 256 * (1 - Ay)) \ 256 + 1
        Dim D0, D1, MpStr, WFNM, URL As String
        Dim MpPic, MpPic1 As Image, b0 As Boolean
        Dim D_Gr As Graphics
        ' Tiles are drawn on Picture1 through the Graphics object from AutoGraphics2, which is
        ' disposed at the end.
        D_Gr = Form2.AutoGraphics2(Form2.Picture1)
        ' If 地番図要求 left a pending tile in LstFNm, this polls up to five times, once a second, and
        ' jumps to DwEx as soon as the file exists.
        If LstFNm = "" Then
            Debug.Print("H0")
        Else
            If File.Exists(LstFNm) <> True Then
                Form2.TimLoop(1000)
                Debug.Print("H1")
            Else
                Debug.Print("H0")
                GoTo DwEx
            End If
            If File.Exists(LstFNm) <> True Then
                Form2.TimLoop(1000)
                Debug.Print("H2")
            Else
                GoTo DwEx
            End If
            If File.Exists(LstFNm) <> True Then
                Form2.TimLoop(1000)
                Debug.Print("H3")
            Else
                GoTo DwEx
            End If
            If File.Exists(LstFNm) <> True Then
                Form2.TimLoop(1000)
                Debug.Print("H4")
            Else
                GoTo DwEx
            End If
            If File.Exists(LstFNm) <> True Then
                Form2.TimLoop(1000)
                Debug.Print("H5")
            Else

            End If
        End If
DwEx:
        ' Any error inside the tile loop goes to L1, which pauses and then resumes.
        On Error GoTo L1
        For MpXi = MpXd(0) To MpXd(1)
            For MpYj = MpYd(0) To MpYd(1)
                D0 = "TmapZ" & CStr(Z) & "X" & CStr(Int(MpXX) + MpXi) & "Y" & CStr(Int(MpYY) + MpYj) & ".png"
                WFNM = MyDir & "\" & D0 : URL = TMap_URL(0) & CStr(Int(MpXX) + MpXi) & "%20" & CStr(Int(MpYY) + MpYj) & "%20" & CStr(Z)
                D1 = "\\10.127.252.69\map\Tmap\" + "Z" & CStr(Z) & "\X" & CStr(Int(MpXX) + MpXi) + "\" + CStr(Int(MpYY) + MpYj) + ".png"
                If Dir(WFNM) <> "" Then
                    ' A cached tile over 400 bytes is used as is. A smaller one is used only if it
                    ' was created today; otherwise it is fetched again.
                    If FileSystem.FileLen(WFNM) > 400 Then
                        b0 = True
                    Else
                        If File.GetCreationTime(WFNM).Date = Now.Date Then
                            b0 = True
                        Else
                            b0 = False
                        End If
                    End If

                Else
                    ' When there is no cached tile but the downloader left both layer files, the N
                    ' layer is drawn over the full size of the M layer and saved as the tile. Both
                    ' layer files are then deleted, even when the M image could not be loaded.
                    If 地番_Type = 1 And Dir(WFNM + "M") <> "" And Dir(WFNM + "N") <> "" Then
                        Dim cmbMap, cmbMap2 As Image
                        cmbMap = CreateImage(WFNM + "M")
                        If Not (cmbMap Is Nothing) Then
                            Dim g As Graphics = Graphics.FromImage(cmbMap)
                            cmbMap2 = CreateImage(WFNM + "N")
                            g.DrawImage(cmbMap2, New Rectangle(New Point(0, 0), cmbMap.Size), 0, 0, cmbMap.Width, cmbMap.Height, GraphicsUnit.Pixel)
                            cmbMap.Save(SysPas(WFNM), Imaging.ImageFormat.Png)
                            g.Dispose() : b0 = True
                            cmbMap2.Dispose()
                            cmbMap.Dispose()
                        Else
                            b0 = False : End If
                        Kill(WFNM + "M") : Kill(WFNM + "N")
                    Else
                        b0 = False
                    End If
                End If
                ' A tile that is not usable from cache is fetched now. Type 1 merges two fetched
                ' layers through M.png and S.png, then reloads the saved tile and draws it.
                If b0 = False Then
                    If 地番_Type = 1 Then
                        F_Open(URL, "M.png")
                        If File.Exists(MyDir + "\M.png") Then
                            If FileSystem.FileLen(MyDir + "\M.png") > 0 Then
                                On Error Resume Next    ' 一旦地番マーカーを読み込んで、地番図地図部分を重ねて、地番マーカーを上書きする
                                MpPic = CreateImage(MyDir + "\M.png")
                                Dim g As Graphics = Graphics.FromImage(MpPic)
                                F_Open(TMap_URL(1) & CStr(Int(MpXX) + MpXi) & "%20" & CStr(Int(MpYY) + MpYj) & "%20" & CStr(Z), "S.png")
                                MpPic1 = CreateImage(MyDir + "\S.png")
                                g.DrawImage(MpPic1, New Rectangle(New Point(0, 0), MpPic.Size), 0, 0, MpPic.Width, MpPic.Height, GraphicsUnit.Pixel)
                                MpPic.Save(SysPas(WFNM), Imaging.ImageFormat.Png)
                                g.Dispose()
                                MpPic1.Dispose()
                                MpPic.Dispose()
                                MpPic = CreateImage(WFNM)
                                ' The top-left corner is the map centre plus the offset times 256,
                                ' minus the fraction times 256. With MapSizX 800, MpXi -2 and Ax
                                ' 0.25 this gives 400 - 512 - 64 = -176.
                                D_Gr.DrawImage(MpPic, New Rectangle(New Point(MapSizX \ 2 + MpXi * 256 - Ax * 256, MapSizY \ 2 + MpYj * 256 - Ay * 256), MpPic.Size))
                                MpPic.Dispose()
                                On Error GoTo L1
                            End If
                        End If
                    Else
                        ' Other types fetch the tile under the name D0 and draw it from WFNM only
                        ' when it is over 400 bytes.
                        F_Open(URL, D0)
                        If File.Exists(WFNM) Then
                            If FileSystem.FileLen(WFNM) > 400 Then
                                MpPic = CreateImage(WFNM)
                                If Not (MpPic Is Nothing) Then
                                    D_Gr.DrawImage(MpPic, New Rectangle(New Point(MapSizX \ 2 + MpXi * 256 - Ax * 256, MapSizY \ 2 + MpYj * 256 - Ay * 256), MpPic.Size))
                                    MpPic.Dispose()
                                End If
                            End If
                        End If
                    End If
                    ' cx(0) counts the tiles fetched during display rather than taken from cache.
                    cx(0) += 1
                Else
                    MpPic = CreateImage(WFNM)
                    If Not (MpPic Is Nothing) Then
                        D_Gr.DrawImage(MpPic, New Rectangle(New Point(MapSizX \ 2 + MpXi * 256 - Ax * 256, MapSizY \ 2 + MpYj * 256 - Ay * 256), MpPic.Size))
                        MpPic.Dispose()
                    End If
                End If
            Next
        Next
        Form2.Picture1.Refresh()
        On Error GoTo 0
        ' The queued upload commands run hidden, without waiting, from a batch file that deletes
        ' itself.
        If Len(TB_Up) > 20 And 全社外 < 1 Then
            FileOpen(49, MyDir & "\Tb_copy" & FNo & ".bat", OpenMode.Output)
            Print(49, "@echo off" & vbCrLf & TB_Up)
            Print(49, "del " & MyDir & "\Tb_copy" & FNo & ".bat")
            FileClose(49)
            Shell(MyDir & "\Tb_copy" & FNo & ".bat", AppWinStyle.Hide, False, -1)
        End If
        D_Gr.Dispose() : Form2.Cursor = Cursors.Default
        Exit Sub
' Waits 500 ms and then goes on with the statement after the one that failed.
L1:
        Form2.TimLoop(500)
        Resume Next
    End Sub
    ''' <summary>
    ''' Draws each spot in D_SpotDT that falls in the view, using column 0 as north and column 1 as
    ''' east, in degrees. Each spot gets a small red dot and two faint circles, with radii of 10 and
    ''' 20 in units of 111 per degree of latitude and KM per degree of longitude.
    ''' </summary>
    Public Sub D_SpotMap(ByRef Pic As PictureBox, ByRef E0 As Single, ByRef N0 As Single, ByVal Z As Short)
        Dim Ex, Ey As Double, MpD(1), MpDN(1), MpW As Double, MpI As Integer
        Dim TP(3), MpP(1) As Integer, KM As Integer
        Ex = E0 + D_Gps(0) : Ey = N0 + D_Gps(1) ' Mesh_new()で使用するコマンド
        ' KM is 111.11 times the cosine of the latitude, rounded. At Ey = 35 this gives
        ' CInt(91.02) = 91.
        KM = CInt(111.11 * Math.Cos(Ey * 3.141593F / 180))
        MpW = MapSizX / 2 * Xpc + 10 / KM : MpD(0) = Ex - MpW : MpD(1) = Ex + MpW
        ' 0.0900900... is 10/111, the same 10-unit margin as 10 / KM above but applied to
        ' latitude.
        MpW = MapSizY / 2 * Ypc + 0.09009009009009009 : MpDN(0) = Ey - MpW : MpDN(1) = Ey + MpW

        Form2.Picture4.Image = Nothing
        Form2.Picture4.Height = MapSizY : Form2.Picture4.Width = MapSizX   ' .AutoBufferの2バッファ構造では例外
        ' Exit For stops the scan at the first spot east of the window. This only works if the
        ' rows are ordered by column 1.
        For MpI = 0 To D_SpotN
            If D_SpotDT(MpI, 1) > MpD(0) Then
                If D_SpotDT(MpI, 0) > MpDN(0) And D_SpotDT(MpI, 0) < MpDN(1) Then
                    ' x grows eastward from the centre and y grows southward, since a spot north
                    ' of Ey gets a smaller y.
                    MpP(0) = MapSizX / 2 - (Ex - D_SpotDT(MpI, 1)) / Xpc : MpP(1) = MapSizY / 2 + (Ey - D_SpotDT(MpI, 0)) / Ypc
                    TP(0) = MpP(0) - 4 : TP(1) = MpP(1) - 4 : TP(2) = 8 : TP(3) = 8
                    Form2.楕円(Form2.Picture4, 1, Color.FromArgb(255, 255, 0, 0), TP, True)
                    TP(0) = MpP(0) - 10 / Xpc / KM : TP(1) = MpP(1) - 10 / Ypc / 111 : TP(2) = 20 / Xpc / KM : TP(3) = 20 / Ypc / 111
                    Form2.楕円(Form2.Picture4, 1, Color.FromArgb(16, 0, 0, 255), TP, True)
                    TP(0) = MpP(0) - 20 / Xpc / KM : TP(1) = MpP(1) - 20 / Ypc / 111 : TP(2) = 40 / Xpc / KM : TP(3) = 40 / Ypc / 111
                    Form2.楕円(Form2.Picture4, 1, Color.FromArgb(16, 0, 160, 0), TP, True)
                End If
            End If
            If D_SpotDT(MpI, 1) > MpD(1) Then Exit For
        Next
        ' The finished drawing becomes Picture1's background, and Picture4 is cleared.
        Form2.Picture1.BackgroundImage = Form2.Picture4.Image : Form2.Picture4.Image = Nothing
    End Sub
End Module
