' 国土地理院Map fills the map picture with square tiles for the current map layer, which GR3D selects,
' at zoom Z. Each tile comes from a local cache under MyDir, and a missing or too-small cached
' file is first fetched from a tile URL or produced by MDS2.exe. It works out which tile columns
' and rows cover a MapSizX by MapSizY view centred on E0,N0. It skips tiles that the previous call
' already drew, composes the rest on Form2.Picture4 and hands the result back to Pic. Copy
' commands collected in NasUp_Dt may then be run from a self-deleting batch file.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing
Imports System.Net

Partial Module Google


    Public Sub 国土地理院Map(ByRef Pic As Object, ByRef E0 As Double, ByRef N0 As Double, ByVal Z As Short)
        Dim w As Short, i As Short
        Dim cFlag As Boolean, aD, aD1, aC, aC1, aD0, aC0 As Double
        Dim s() As String
        ReDim s(2)
        Dim b As Image
        Dim Mx() As Short, Myy() As Short
        ReDim Mx(1)
        ReDim Myy(1)
        Dim cFile As String
        Dim Zflag As Boolean
        Dim Bmp1 As String
        Dim cxx As String
        Dim cx0 As Short
        cx0 = 256
        ' FNo cycles through 0 to 9, so up to ten batch file names at the end rotate and one run
        ' does not overwrite another.
        FNo = (FNo + 1) Mod 10
        Form2.Cursor = Cursors.WaitCursor
        aD1 = E0 + D_Gps(0)
        aC1 = N0 + D_Gps(1)
        ' Layer 12 at zoom 18 is drawn from zoom 17 tiles, and Zflag then keeps the result from
        ' replacing Pic's background at the end.
        If GR3D = 12 And Z = 18 Then
            Zflag = True
            Z = 17
        End If
        aD0 = lX(aD1, Z)
        aC0 = lY(aC1, Z)
        ' The fractional parts aD and aC are the centre point's offset inside its tile, as a
        ' fraction of the tile size.
        aD = aD0 - Int(aD0)
        aC = aC0 - Int(aC0)

        ' Tile range around the centre. For MapSizX=800, cx0=256 and aD=0.25, the left bound is
        ' -((400-64)\256+1) = -2 and the right bound is (400-192)\256+1 = 1, so columns -2..1 are
        ' drawn at x = -176, 80, 336 and 592, which covers 0..800.
        Myy(0) = ((MapSizX / 2 - CDbl(cx0) * aD) \ cx0 + 1) * -1
        Myy(1) = (MapSizX / 2 - CDbl(cx0) * (1 - aD)) \ cx0 + 1
        Mx(0) = ((MapSizY / 2 - CDbl(cx0) * aC) \ cx0 + 1) * -1
        Mx(1) = (MapSizY / 2 - CDbl(cx0) * (1 - aC)) \ cx0 + 1

        ' These requests get the zoom-level range before any G4x recalculation below.
        If GR3D >= 4 And 地番_Type > 0 And Z > 16 Then 地番図要求(Mx(0), Mx(1), Myy(0), Myy(1), Z, aD0, aC0)
        If GR3D >= 4 And Form2.重ね合わせ.Checked = True And Z < 19 Then 地理院要求(Mx(0), Mx(1), Myy(0), Myy(1), Z, aD0, aC0)
        ' In G4x mode tiles are 512 pixels at one zoom level lower, so the offsets and range are
        ' recomputed with the new size.
        If G4x Then
            cx0 = 512
            Z = Z - 1
            cxx = "\\10.127.252.69\map\F" & GR3D - 4
            aD0 = lX(aD1, Z)
            aC0 = lY(aC1, Z)
            aD = aD0 - Int(aD0)
            aC = aC0 - Int(aC0)

            Myy(0) = ((MapSizX / 2 - CDbl(cx0) * aD) \ cx0 + 1) * -1
            Myy(1) = (MapSizX / 2 - CDbl(cx0) * (1 - aD)) \ cx0 + 1
            Mx(0) = ((MapSizY / 2 - CDbl(cx0) * aC) \ cx0 + 1) * -1
            Mx(1) = (MapSizY / 2 - CDbl(cx0) * (1 - aC)) \ cx0 + 1
            Form2.TimLoop(1000)
        Else
            cx0 = 256
            cxx = "\\10.127.252.69\map\JPMap" & GR3D - 8
            If GR3D = 20 Then cxx = "\\10.127.252.69\map\JPMap9"
            If GR3D = 21 Then cxx = "\\10.127.252.69\map\JPMap9\9_11"
        End If

        ' The Select Case runs under Resume Next, so a malformed template in case 13 leaves s
        ' partly set instead of stopping the method.
        On Error Resume Next
        Select Case GR3D
            Case 8
                s(0) = "http://cyberjapandata.gsi.go.jp/xyz/std/" : s(1) = ".png"

            Case 9
                If Z >= 12 Then
                    s(0) = "http://cyberjapandata.gsi.go.jp/xyz/pale/" : s(1) = ".png"
                Else
                    s(0) = "http://cyberjapandata.gsi.go.jp/xyz/blank/" : s(1) = ".png"
                End If
            Case 10
                ' In these cases a zoom outside the layer's range ends the call early, and the
                ' cursor is reset first so it is not left waiting.
                s(0) = "http://cyberjapandata.gsi.go.jp/xyz/relief/" : s(1) = ".png" : If Z > 15 Then Form2.Cursor = Cursors.Default : Exit Sub
            Case 11
                s(0) = "http://cyberjapandata.gsi.go.jp/xyz/seamlessphoto/" : s(1) = ".jpg" : If Z > 18 Then Form2.Cursor = Cursors.Default : Exit Sub
            Case 12
                s(0) = "http://cyberjapandata.gsi.go.jp/xyz/gazo1/" : s(1) = ".jpg" : If Z > 17 Or Z < 13 Then Form2.Cursor = Cursors.Default : Exit Sub
            Case 13
                ' s(0) keeps the template up to and including the slash before {z}, and s(1) keeps
                ' everything from the last dot. For example, "a/{z}/{x}/{y}.png" gives "a/" and
                ' ".png".
                s(0) = Mid(URLForm.TextBox1.Text, 1, InStr(URLForm.TextBox1.Text, "/{z}/{x}/{y}."))
                s(1) = Mid(URLForm.TextBox1.Text, InStrRev(URLForm.TextBox1.Text, "."))
            Case 20
                ' Layers 20 and 21 choose between tile sets by comparing the requested E0/N0 with
                ' fixed bounds.
                If E0 > 141.982 Or N0 > 42.78 Then
                    s(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsuma_0906do/" : s(1) = ".png"
                Else
                    s(0) = "https://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumachiku_0906do/" : s(1) = ".png"
                End If
                If Z > 18 Or Z < 12 Then Form2.Cursor = Cursors.Default : Exit Sub

            Case 21
                If E0 > 141.778 And E0 < 141.994 And N0 > 42.717 And N0 < 42.95 Then
                    s(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_abira_0911do/" : s(1) = ".png"
                Else
                    If E0 < 141.8 Then
                        s(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumaseibu_0911do/" : s(1) = ".png"
                    Else
                        s(0) = "http://cyberjapandata.gsi.go.jp/xyz/20180906hokkaido_atsumatoubu_0911do/" : s(1) = ".png"
                    End If
                End If


        End Select

        Dim gg As Graphics
        ' Picture4 is loaded with Pic's current background and sized to the map, and gg draws the
        ' tiles onto it.
        Form2.Picture4.Image = Pic.BackgroundImage
        Form2.Picture4.Height = MapSizY
        Form2.Picture4.Width = MapSizX
        gg = Form2.AutoGraphics(Form2.Picture4)
        For w = Myy(0) To Myy(1)
            For i = Mx(0) To Mx(1)
                ' The check is strict, so edge tiles of the previous range are always redrawn.
                ' Ticking the map-refresh menu item turns the skip off.
                If O_G3D = GR3D And O_z = Z And Int(aD0) + w > O_x(0) And Int(aD0) + w < O_x(1) And Int(aC0) + i > O_Y(0) And Int(aC0) + i < O_Y(1) And Form2.地図更新ToolStripMenuItem.Checked = False Then GoTo cNext

                ' Cache file name. For example, GR3D=8, Z=15, X=29100, Y=12900 gives
                ' "\F4Z15X29100Y12900.png".
                Bmp1 = "\F" & GR3D - 4 & "Z" & Z & "X" & Int(aD0) + w & "Y" & Int(aC0) + i & s(1)
                cFile = cxx & "\Z" & Z & "\X" & Int(aD0) + w & "\" & Int(aC0) + i & s(1)
                ' A failing fetch or file call waits at L0 and then goes on with the statement after it.
                On Error GoTo L0
                If System.IO.File.Exists(MyDir & Bmp1) = False Then
                    If G4x Then
                        ' Shell waits with no timeout, so the tile file exists or has failed
                        ' before the next step.
                        Shell("""" & My.Application.Info.DirectoryPath & "\MDS2.exe"" F" & GR3D - 4 & "Z" & Z & "X" & Int(aD0) + w & "Y" & Int(aC0) + i, AppWinStyle.MinimizedNoFocus, True, -1)
                        ' And binds before Or, so zoom below 10 queues the copy whatever the other
                        ' two conditions are.
                        If MapY(Int((aC0) + i), Z) > 41.3 And 全社外 < 1 Or Z < 10 Then NasUp_Dt = NasUp_Dt & "copy """ & MyDir & Bmp1 & """ \\mapshare.example\pub\llsmap\BMap\ /y" & vbCrLf
                    Else
                        Dim bt As Byte()
                        ' https URLs, or a "+" in CommandL, go through GetWebFile and file number
                        ' 56. Other URLs go through Nwc.DownloadFile.
                        If InStr(s(0), "https") > 0 Or InStr(CommandL, "+") > 0 Then
                            bt = GetWebFile(s(0) & Z & "/" & Int(aD0) + w & "/" & Int(aC0) + i & s(1))

                            FileOpen(56, MyDir & Bmp1, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                            FilePut(56, bt)
                            FileClose(56)
                        Else

                            Nwc.DownloadFile(s(0) & Z & "/" & Int(aD0) + w & "/" & Int(aC0) + i & s(1), MyDir & Bmp1)
                        End If
                    End If

                    cx(1) = cx(1) + 1
                Else
                    ' In VB, True is -1, so the size limit is 300 bytes normally and 300*(1+3) =
                    ' 1200 bytes in G4x mode. Smaller cached files are fetched again.
                    If FileLen(MyDir & Bmp1) < 300 * (1 - 3 * G4x) Then
                        If G4x Then
                            Shell("""" & My.Application.Info.DirectoryPath & "\MDS2.exe"" F" & GR3D - 4 & "Z" & Z & "X" & Int(aD0) + w & "Y" & Int(aC0) + i, AppWinStyle.MinimizedNoFocus, True, -1)
                            If MapY(Int((aC0) + i), Z) > 41.3 And 全社外 < 1 Or Z < 10 Then NasUp_Dt = NasUp_Dt & "copy """ & MyDir & Bmp1 & """ \\mapshare.example\pub\llsmap\BMap\ /y" & vbCrLf
                        Else
                            Dim bt As Byte()
                            If InStr(s(0), "https") > 0 Or InStr(CommandL, "+") > 0 Then

                                bt = GetWebFile(s(0) & Z & "/" & Int(aD0) + w & "/" & Int(aC0) + i & s(1))
                                FileOpen(56, MyDir & Bmp1, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                                FilePut(56, bt)
                                FileClose(56)
                            Else

                                Nwc.DownloadFile(s(0) & Z & "/" & Int(aD0) + w & "/" & Int(aC0) + i & s(1), MyDir & Bmp1)
                            End If
                        End If
                    End If
                End If

                If System.IO.File.Exists(MyDir & Bmp1) = False Then GoTo cNext
                ' A file under 10 bytes is deleted so a later call fetches it again instead of
                ' drawing it.
                If FileLen(MyDir & Bmp1) < 10 Then Kill(MyDir & Bmp1) : GoTo cNext
                b = CreateImage(MyDir & Bmp1)
                On Error GoTo 0
                ' From here on, failures go to L1, which can re-download the tile, instead of L0.
                On Error GoTo L1
                If b IsNot Nothing Then
                    ' The tile's top-left corner is the view centre plus w or i tiles, minus the
                    ' centre's offset within its own tile.
                    gg.DrawImage(b, New Rectangle(New Point(CInt(MapSizX / 2 + CShort(w * cx0) - aD * cx0), CInt(MapSizY / 2 + CShort(i * cx0) - aC * cx0)), b.Size))
                    On Error GoTo 0
                    If b IsNot Nothing Then b.Dispose()
                End If
                b = Nothing
                cx(0) = cx(0) + 1

cNext:
            Next i
        Next w
        gg.Dispose()

        If Zflag = False Then Pic.BackgroundImage = Form2.Picture4.Image
        Form2.Picture1.BackgroundImage = Nothing
        Pic.Refresh()

        If Form2.DroMap.Checked = True Then
            If GR3D >= 4 Then readDroneMap2(Form2.Picture1, MxE, MyN, Sizu + 7)
        End If
        ' The drawn range, layer and zoom are saved for the skip test on the next call.
        O_G3D = GR3D : O_z = Z : O_x(0) = Int(aD0) + Myy(0) : O_x(1) = Int(aD0) + Myy(1) : O_Y(0) = Int(aC0) + Mx(0) : O_Y(1) = Int(aC0) + Mx(1)
        Form2.Picture4.Image = Nothing
        Form2.Cursor = Cursors.Default
        ' cx(1) counts tiles fetched and cx(0) counts tiles drawn. They are shown with the elapsed
        ' time since cxT.
        Form2.LB5.Text = cx(1) & "/" & cx(0) & " " & Format((Timer - cxT), "#0.000s")

        If Len(NasUp_Dt) > 10 And 全社外 < 1 Then
            For w = Myy(0) To Myy(1)
                cFlag = CBool(Dir(cxx & "\Z" & Z & "\X" & Int(aD0) + w, FileAttribute.Directory) <> "")
                If cFlag = False Then cFlag = True
            Next
            ' The batch file runs the queued copies and then deletes itself. It is started hidden
            ' and not waited for.
            FileOpen(50, MyDir & "\Nsa_Up" & FNo & ".bat", OpenMode.Output)
            Print(50, NasUp_Dt)
            Print(50, "del """ & MyDir & "\Nsa_Up" & FNo & ".bat""" & vbCrLf)
            FileClose(50)
            Shell("""" & MyDir & "\Nsa_Up" & FNo & ".bat""", AppWinStyle.Hide)
        End If
        NasUp_Dt = ""
        Exit Sub
L0:
        Form2.TimLoop(200)
        Resume Next
L1:
        Form2.TimLoop(200)

        Dim bt1() As Byte
        ' A failed draw fetches the tile again. More than 101 bytes overwrite the cache file and
        ' rebuild b, and Resume retries the failing statement. Otherwise the tile is skipped.
        bt1 = GetWebFile(s(0) & Z & "/" & Int(aD0) + w & "/" & Int(aC0) + i & s(1))
        If UBound(bt1) > 100 Then
            If b IsNot Nothing Then b.Dispose()
            If Dir(MyDir & Bmp1, vbNormal) <> "" Then Kill(MyDir & Bmp1)
            FileOpen(57, MyDir & Bmp1, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
            FilePut(57, bt1)
            FileClose(57)
            b = CreateImage(MyDir & Bmp1)
            cx(1) = cx(1) + 1
            If b IsNot Nothing Then Resume
        End If

        Resume Next

    End Sub

End Module
