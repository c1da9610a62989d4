' Builds a map picture from square tiles. GooglMap2 turns an easting and northing, plus the D_Gps
' offset, into fractional tile coordinates with lX and lY. It then works out how many tiles are
' needed on each side of the centre tile to fill MapSizX by MapSizY. Each tile comes from a PNG
' cached under MyDir, or is fetched first, either through GetWebFile or through MDS2.exe when G4x
' is set, and is drawn onto Picture4 before the result goes to Pic. The module fields O_G3D, O_z,
' O_x and O_Y hold the last tile range so that interior tiles can be skipped next time, and
' NasUp_Dt collects copy commands that run as a batch file at the end.
Imports System.Net.WebRequestMethods
Imports System.IO

Partial Module Google

    ''' <summary>
    ''' Returns True unless a statement raises an error. The handler sets False and Resume Next
    ''' carries on with the following statements, so the file steps are still attempted after a
    ''' failed download.
    ''' </summary>
    Function F_Download(ByRef url As String, ByVal FName As String) As Boolean
        On Error GoTo OpenErr
        F_Download = True
        Dim buf As Byte() = GetWebFile(url)

        ' UBound of an empty array is -1, so the old file is deleted only when something came
        ' back. Deleting first matters because Binary mode writes over a file without truncating
        ' it, and a shorter download would otherwise leave old trailing bytes.
        If UBound(buf) >= 0 And Dir(FName, vbNormal) <> "" Then Kill(FName)
        ' File number 56 is also used by GooglMap2, so these two routines must not have it open at
        ' the same time.
        FileOpen(56, FName, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
        FilePut(56, buf)
        FileClose(56)
        Exit Function

OpenErr:
        F_Download = False
        Resume Next
    End Function

    ''' <summary>
    ''' Counts consecutive redraws made while the refresh menu item is checked. The item is
    ''' unchecked on the fourth one.
    ''' </summary>
    Dim h As Short

    ''' <summary>
    ''' Z is ByVal, so lowering it in the G4x branch does not change the caller's zoom. Returns True
    ''' once the tiles are drawn and the picture is handed back.
    ''' </summary>
    Function GooglMap2(ByRef Pic As Object, ByRef E0 As Double, ByRef N0 As Double, ByVal Z As Short, ByRef Tip As Short, ByRef Ftip As String) As Boolean
        Dim Fpath(1) As String
        Dim i As Short, j As Short, RX(1) As Short, RY(1) As Short
        Dim imagH As Image
        Dim cHs As Short = 256

        Dim E As Double, N As Double
        E = E0 + D_Gps(0)
        N = N0 + D_Gps(1)

        Form2.Cursor = Cursors.WaitCursor

        Dim xi As Double, Yp As Double
        Dim dx As Double, dy As Double
        Dim FNam As String
        Dim FNam_DL As String
        Dim tSw As Boolean
        Dim Mpng2() As Byte

        ' The integer part is the tile index and the fraction is the offset inside that tile.
        xi = lX(E, Z)
        Yp = lY(N, Z)

        dx = xi - Int(xi)
        dy = Yp - Int(Yp)
        ' RY spans the horizontal tiles and RX the vertical ones. Example: MapSizX 800, dx 0.25,
        ' cHs 256 gives (400-64)\256+1 = 2, so RY(0) = -2, and (400-192)\256+1 = 1, so tiles -2 to
        ' 1 are drawn.
        RY(0) = ((MapSizX / 2 - cHs * dx) \ cHs + 1) * -1
        RY(1) = (MapSizX / 2 - cHs * (1 - dx)) \ cHs + 1
        RX(0) = ((MapSizY / 2 - cHs * dy) \ cHs + 1) * -1
        RX(1) = (MapSizY / 2 - cHs * (1 - dy)) \ cHs + 1

        If GR3D >= 4 And 地番_Type > 0 And Z > 16 Then Call 地番図要求(RX(0), RX(1), RY(0), RY(1), Z, xi, Yp)
        If GR3D >= 4 And Form2.重ね合わせ.Checked And Z < 19 Then Call 地理院要求(RX(0), RX(1), RY(0), RY(1), Z, xi, Yp)

        Dim Fz As Short
        ' A 512-pixel tile at zoom Z-1 covers the same ground as a 256-pixel tile at Z, so the
        ' offsets and ranges are computed again for the larger tile.
        If G4x Then
            cHs = 512
            Fpath(0) = "\\10.127.252.69\map\F" & GR3D - 4
            Fz = 4

            Z = Z - 1
            xi = lX(E, Z)
            Yp = lY(N, Z)

            dx = xi - Int(xi)
            dy = Yp - Int(Yp)
            RY(0) = ((MapSizX / 2 - cHs * dx) \ cHs + 1) * -1
            RY(1) = (MapSizX / 2 - cHs * (1 - dx)) \ cHs + 1
            RX(0) = ((MapSizY / 2 - cHs * dy) \ cHs + 1) * -1
            RX(1) = (MapSizY / 2 - cHs * (1 - dy)) \ cHs + 1

            Call Form2.TimLoop(1000)
        Else
            cHs = 256
            Fpath(0) = "\\10.127.252.69\map\GoogleMap"
            Fz = 0
        End If
        ' FNo cycles from 0 to 9, so the batch file written at the end does not reuse the name of
        ' one that may still be running.
        FNo = (FNo + 1) Mod 10

        ' Drawing starts from the current background, so any tile skipped below keeps the pixels
        ' already shown.
        Form2.Picture4.Image = Pic.BackgroundImage
        Form2.Picture4.Height = MapSizY
        Form2.Picture4.Width = MapSizX
        Dim GH As Graphics = Form2.AutoGraphics(Form2.Picture4)

        ' GR3D values 4 to 7 pick the layer, its attribution text and the base URL. Any other
        ' value leaves Fpath(1) unset.
        If GR3D = 4 Then
            Form2.Label17.Text = "地図データ ⓒ" & Year(Now) & " Google"
            Form2.Label17.ForeColor = Color.Black
            Fpath(1) = "https://mt1.google.com/vt/hl=ja&lyrs=m&x="
        ElseIf GR3D = 5 Then
            Form2.Label17.Text = "Imagery ⓒ" & Year(Now) & " Cnes/Spot Image,DigitalGlobe,Landsat"
            Form2.Label17.ForeColor = Color.White
            Fpath(1) = "https://mt0.google.com/vt/hl=ja&lyrs=s&x="
        ElseIf GR3D = 6 Then
            Form2.Label17.Text = "地図データ ⓒ" & Year(Now) & " Google Imagery ⓒ" & Year(Now) & " Cnes/Spot Image,DigitalGlobe,Landsat"
            Form2.Label17.ForeColor = Color.White
            Fpath(1) = "https://mt0.google.com/vt/hl=ja&lyrs=y&x="
        ElseIf GR3D = 7 Then
            Form2.Label17.Text = "地図データ ⓒ" & Year(Now) & " Google"
            Form2.Label17.ForeColor = Color.Black
            Fpath(1) = "https://mt0.google.com/vt/lyrs=t,r&x="
        End If

        For i = RY(0) To RY(1)
            For j = RX(0) To RX(1)
                FNam = "\F" & GR3D - 4 & "Z" & Z & "X" & Int(xi) + i & "Y" & Int(Yp) + j & ".png"
                FNam_DL = Fpath(0) & "Z" & Z & "\X" & Int(xi) + i & "\" & Int(Yp) + j & ".png"

                ' The comparisons are strict, so the edge tiles of the previous range are always
                ' drawn again. Only interior tiles are skipped, and only when zoom and layer are
                ' unchanged and no refresh is requested.
                If O_G3D = GR3D And O_z = Z And Int(xi) + i > O_x(0) And Int(xi) + i < O_x(1) And Int(Yp) + j > O_Y(0) And Int(Yp) + j < O_Y(1) And Not Form2.地図更新ToolStripMenuItem.Checked Then Continue For

                On Error GoTo FileHos
                ' Checking again after 500 ms gives another writer time to finish the file before
                ' a fetch starts.
                If Not System.IO.File.Exists(MyDir & FNam) Then Call Form2.TimLoop(500)
                If Not System.IO.File.Exists(MyDir & FNam) Then
                    If G4x Then
                        ' Shell waits for MDS2.exe to exit, so the tile file can exist before
                        ' CreateImage reads it.
                        Call Shell(My.Application.Info.DirectoryPath & "\MDS2.exe F" & GR3D - 4 & "Z" & Z & "X" & Int(xi) + i & "Y" & Int(Yp) + j, AppWinStyle.MinimizedNoFocus, True)
                        Call Form2.TimLoop(500)

                        If (MapY(Int(Yp) + j, Z) > 41.3 And 全社外 < 1) Or Z < 10 Then
                            NasUp_Dt = NasUp_Dt & "copy " & MyDir & FNam & " \\files.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\ /y" & vbNewLine
                        End If
                    Else
                        'GetWebFile
                        Mpng2 = GetWebFile(Fpath(1) & Int(xi) + i & "&y=" & Int(Yp) + j & "&z=" & Z)

                        ' A reply of about 100 bytes or less counts as having no tile. The
                        ' PictureBox3 image is drawn instead, nothing is cached and the counters
                        ' are skipped.
                        If UBound(Mpng2) < 100 Then imagH = Form2.PictureBox3.Image : GoTo PassGet

                        FileOpen(56, MyDir & FNam, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                        FilePut(56, Mpng2)
                        FileClose(56)
                    End If

                    cx(1) = cx(1) + 1
                    If MapY(Int(Yp) + j, Z) > 41.3 And 全社外 < 1 Then
                        NasUp_Dt = NasUp_Dt & "copy " & MyDir & FNam & " \\files.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\ /y" & vbNewLine
                    End If

                    Form2.MD.Text = i
                Else
                    ' In arithmetic True is -1, so with G4x the limit is 300*(1+3) = 1200 bytes,
                    ' and 300 otherwise. A cached file below the limit is treated as bad and
                    ' fetched again.
                    If FileLen(MyDir & FNam) < 300 * (1 - 3 * G4x) Then
                        If G4x Then
                            Call Shell(My.Application.Info.DirectoryPath & "\MDS2.exe F" & GR3D - 4 & "Z" & Z & "X" & Int(xi) + i & "Y" & Int(Yp) + j, AppWinStyle.MinimizedNoFocus, True)
                            If (MapY(Int(Yp) + j, Z) > 41.3 And 全社外 < 1) Or Z < 10 Then
                                NasUp_Dt = NasUp_Dt & "copy " & MyDir & FNam & " \\files.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\ /y" & vbNewLine
                            End If
                        Else
                            'GetWebFile
                            Mpng2 = GetWebFile(Fpath(1) & Int(xi) + i & "&y=" & Int(Yp) + j & "&z=" & Z)

                            If UBound(Mpng2) < 100 Then imagH = Form2.PictureBox3.Image : GoTo PassGet

                            If Dir(MyDir & FNam, vbNormal) <> "" Then Kill(MyDir & FNam)
                            FileOpen(56, MyDir & FNam, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                            FilePut(56, Mpng2)
                            FileClose(56)
                        End If
                        If MapY(Int(Yp) + j, Z) > 41.3 And 全社外 < 1 Then
                            NasUp_Dt = NasUp_Dt & "copy " & MyDir & FNam & " \\files.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\BMap\ /y" & vbNewLine
                        End If

                        Form2.MD.Text = i
                        cx(1) = cx(1) + 1
                    End If
                End If

                ' Errors raised while loading or drawing are not handled by FileHos; the draw
                ' below gets its own handler.
                imagH = CreateImage(MyDir & FNam)
                On Error GoTo 0
                tSw = True
PassGet:
                On Error GoTo ImgFiler
                If Not imagH Is Nothing Then
                    ' The tile's left edge is the centre, plus i tiles, minus the offset inside
                    ' the centre tile. With 800, i=-2, dx 0.25 and 256 that is 400-512-64 = -176.
                    GH.DrawImage(imagH, New Rectangle(New Point(MapSizX / 2 + i * cHs - dx * cHs, MapSizY / 2 + j * cHs - dy * cHs), imagH.Size))
                End If
                On Error GoTo 0

                cx(0) = cx(0) + 1
            Next
        Next

        ' The range is stored for the skip test on the next call.
        O_G3D = GR3D
        O_z = Z
        O_x(0) = Int(xi) + RY(0)
        O_x(1) = Int(xi) + RY(1)
        O_Y(0) = Int(Yp) + RX(0)
        O_Y(1) = Int(Yp) + RX(1)

        Pic.BackgroundImage = Form2.Picture4.Image
        Pic.Refresh()
        Form2.Picture4.Image = Nothing
        ' cx(1) counts tiles fetched and cx(0) tiles handled. Neither they nor cxT are reset here,
        ' so the figures run from wherever the caller last reset them.
        Form2.LB5.Text = cx(1) & "/" & cx(0) & " " & Format(Timer - cxT, "#0.000s")

        Form2.Picture1.BackgroundImage = Nothing
        If Form2.DroMap.Checked Then If GR3D >= 4 Then readDroneMap2(Form2.Picture1, MxE, MyN, Sizu + 7)

        GooglMap2 = True
        Form2.Cursor = Cursors.Default

        ' The batch file deletes itself as its last command. It runs hidden without being waited
        ' for, and the command list is then cleared.
        If Len(NasUp_Dt) > 10 And 全社外 < 1 Then
            FileOpen(50, MyDir & "\Nsa_Up" & FNo & ".bat", OpenMode.Output)
            Print(50, NasUp_Dt)
            Print(50, "del " & MyDir & "\Nsa_Up" & FNo & ".bat" & vbNewLine)
            FileClose(50)
            Call Shell(MyDir & "\Nsa_Up" & FNo & ".bat", AppWinStyle.Hide, False)
        End If
        NasUp_Dt = ""

        If Form2.地図更新ToolStripMenuItem.Checked Then
            h = h + 1
            ' Starting from 0, the fourth consecutive refresh pushes h past 3, which unchecks the
            ' item and resets h.
            If h > 3 Then Form2.地図更新ToolStripMenuItem.Checked = False : h = 0
        Else
            h = 0
        End If
        Exit Function

' Resume Next goes on with the statement after the failing one after a 500 ms pause.
FileHos:
        Call Form2.TimLoop(500)
        Resume Next
' If drawing fails, the tile is fetched from the web and rewritten. Resume Next then goes on
' without the draw; the rewritten tile is drawn on the next redraw.
ImgFiler:
        On Error Resume Next
        Call Form2.TimLoop(200)

        If G4x Then
            Call Shell(My.Application.Info.DirectoryPath & "\MDS2.exe F" & GR3D - 4 & "Z" & Z & "X" & Int(xi) + i & "Y" & Int(Yp) + j, AppWinStyle.MinimizedNoFocus, True)
            imagH = CreateImage(MyDir & FNam)
            cx(1) = cx(1) + 1
        Else
            Mpng2 = GetWebFile(Fpath(1) & Int(xi) + i & "&y=" & Int(Yp) + j & "&z=" & Z)

            ' With a short reply the cache file is left untouched.
            If UBound(Mpng2) > 100 Then
                If Dir(MyDir & FNam, vbNormal) <> "" Then Kill(MyDir & FNam)
                FileOpen(57, MyDir & FNam, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                FilePut(57, Mpng2)
                FileClose(57)
                imagH = CreateImage(MyDir & FNam)
                cx(1) = cx(1) + 1
            End If
        End If

        On Error GoTo 0
        ' Drawing resumes with the statement after the failed DrawImage, so this tile is not drawn
        ' on this pass.
        Resume Next
    End Function
End Module
